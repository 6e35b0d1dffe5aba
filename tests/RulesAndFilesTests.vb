''' <summary>
''' Exercises formatting, memory, polar and complex values, constants, statistics, curve fits,
''' matrices, charts, files and registration through a Session. File-based features read data
''' written into the session's own temporary folder, and OnFileDialog is always registered before
''' the button or menu click that opens the dialog. Data writes the rows, and Fit runs the formula
''' prompt, the iteration count and the file choice in the order the form asks for them. Several
''' tests run one operation after another without clearing, to check that state left by one step
''' does not spoil the next.
''' </summary>
Public Class RulesAndFilesTests
    <Fact>
    Public Sub CurrencyFormatAndBarGraph()
        Using s As New Session()
            s.Calc.USAdollar.PerformClick()
            s.Key("1234.5") : s.Press(s.Calc.plus) : s.Key("0") : s.Press(s.Calc.equal)
            ' The dollar format groups thousands and keeps two decimals.
            Assert.Equal("= $ 1,234.50", s.Tape.Last(Function(l) l <> ""))
            s.Key("0") : s.Press(s.Calc.minus) : s.Key("5") : s.Press(s.Calc.equal)
            ' 0 - 5 gives a negative amount, printed in parentheses.
            Assert.Equal("= ($ 5.00)", s.Tape.Last(Function(l) l <> ""))
            ' A three-value file is opened for the bar graph and must load without the bad-data
            ' message.
            File.WriteAllText(Path.Combine(s.Folder, "bars.txt"), "3" & vbCrLf & "5" & vbCrLf & "4" & vbCrLf)
            s.OnFileDialog("bars.txt")
            s.Calc.BarGraph.PerformClick()
            Assert.Contains("Data Points= 3", s.Tape)
            Assert.DoesNotContain("Bad data set.", s.Tape)
            File.WriteAllText(Path.Combine(s.Folder, "bars2.txt"), "1" & vbCrLf & "3" & vbCrLf)
            s.OnFileDialog("bars2.txt")
            s.Calc.BarGraph.PerformClick()
            ' For 1 and 3 the mean is 2 and the deviations are ±1, so the population deviation
            ' √(2/2) is 1. The slice drops the tape's last line.
            Assert.Equal({"Data Points= 2", "Data Mean= 2", "Std. Dev.= 1", "Largest Value= 3", "Smallest Value= 1"}, s.Tape.Skip(s.Tape.Length - 6).Take(5))
        End Using
    End Sub

    <Fact>
    Public Sub MemoryZeroAddsAndSubtracts()
        Using s As New Session()
            ' Adding 5 and 3 to memory and then subtracting 2 leaves 6 in the first slot.
            s.Key("5") : s.Press(s.Calc.addmemory, s.Calc.clear)
            s.Key("3") : s.Press(s.Calc.addmemory, s.Calc.clear)
            s.Key("2") : s.Press(s.Calc.submemory)
            Assert.Equal("6", CStr(s.Calc.Mem.Items(0)).Trim())
            ' Text typed with a label is stored in memory, and only 12, the first number after the
            ' label, is expected back on the display.
            s.Press(s.Calc.memdown, s.Calc.clear) : s.Type("rent 12-16") : s.Press(s.Calc.setmemory, s.Calc.clear, s.Calc.readmemory)
            Assert.Equal("12", s.Calc.Display.Text)
        End Using
    End Sub

    ''' <summary>The rectangular value of a polar text "r \ angle".</summary>
    Private Function Rectangular(ByVal polar As String) As Double()
        ' The degree sign is dropped and the text split on the backslash. Text without a backslash
        ' is a magnitude at angle 0. For example, "4.243\-45" gives (3.00, -3.00) after rounding
        ' to two places.
        Dim parts = polar.Replace("°", "").Split("\"c)
        Dim r = Val(parts(0)), a = If(parts.Length > 1, Val(parts(1)), 0) * Math.PI / 180
        Return {Math.Round(r * Math.Cos(a), 2), Math.Round(r * Math.Sin(a), 2)}
    End Function

    <Fact>
    Public Sub PolarFormsConvertBack()
        Using s As New Session()
            ' A positive magnitude and an angle in (-180, 180].
            For Each c In {({"0", "-4", "4\-90"}), ({"3", "-3", "4.243\-45"}), ({"-3", "3", "4.243\135"}), ({"5", "0", "5"}), ({"-3", "4", "5\126.87"}), ({"-5", "0", "5\180"})}
                s.Press(s.Calc.clear)
                s.Key(c(0)) : s.Press(s.Calc.Bttni) : s.Key(c(1))
                s.Press(s.Calc.BttnP)
                Assert.Equal(c(2), s.Calc.Display.Text)
                ' Converting the displayed text back must give the typed parts to two decimals.
                Assert.Equal({Val(c(0)), Val(c(1))}, Rectangular(s.Calc.Display.Text))
            Next
            s.Press(s.Calc.clear)
            Dim watch = Stopwatch.StartNew()
            ' 2 at 45° times 1 returns to rectangular form: 2 cos 45° ≈ 1.41 for each part.
            s.Key("2") : s.Press(s.Calc.BttnP) : s.Key("45") : s.Press(s.Calc.times) : s.Key("1") : s.Press(s.Calc.equal)
            Assert.Equal({1.41, 1.41}, Rectangular(s.Calc.Display.Text))
            s.Press(s.Calc.clear)
            ' The arctangent of 0.999 is about 44.97°. The stopwatch bounds this step and the
            ' product above to three seconds.
            s.Key("0.999") : s.Trig("tan-1")
            Assert.StartsWith("44.97", s.Calc.Display.Text)
            Assert.InRange(watch.ElapsedMilliseconds, 0, 3000)
        End Using
    End Sub

    <Fact>
    Public Sub ComplexAndPolarFactorsOfACurrencyProduct()
        Using s As New Session()
            ' The i and \ keys switch currency to Real, and the product keeps its first number.
            s.Key("2") : s.Press(s.Calc.times) : s.Key("3") : s.Press(s.Calc.Bttni) : s.Key("4") : s.Press(s.Calc.equal)
            Assert.Equal("= 6 +  i * (8)", s.Tape.Last(Function(l) l <> ""))
            ' The i key with no imaginary digits leaves 3 + 0i, so the product is a plain 6.
            s.Press(s.Calc.clear) : s.Key("2") : s.Press(s.Calc.times) : s.Key("3") : s.Press(s.Calc.Bttni, s.Calc.equal)
            Assert.Equal("= 6", s.Tape.Last(Function(l) l <> ""))
        End Using
        Using s As New Session()
            ' Multiplying by a real scales the magnitude only: 2 × (3 at 30°) is 6 at 30°.
            s.Key("2") : s.Press(s.Calc.times) : s.Key("3") : s.Press(s.Calc.BttnP) : s.Key("30") : s.Press(s.Calc.equal)
            Assert.Equal("= 6 \ 30°  polar", s.Tape.Last(Function(l) l <> ""))
        End Using
    End Sub

    <Fact>
    Public Sub ConstantInASumAndItsLabelAfterClear()
        Using s As New Session()
            ' The default constant times 2 is expected to start with 6.28.
            s.Key("2") : s.Press(s.Calc.times) : s.Press(s.Calc.constants_Renamed) : s.Press(s.Calc.equal)
            Assert.StartsWith("6.28", s.Calc.Display.Text)
            s.Press(s.Calc.clear)
            ' A constant chosen and then cleared must leave no label, so the entry printed before
            ' "+ 3" stays a bare 2.
            s.Press(s.Calc.cnstadv, s.Calc.constants_Renamed, s.Calc.clear)
            s.Key("2") : s.Press(s.Calc.plus) : s.Key("3") : s.Press(s.Calc.equal)
            Dim tape = s.Tape
            ' LastIndexOf finds the newest "+ 3" line, and the entry above it is checked.
            Assert.Equal("2", tape(Array.LastIndexOf(tape, "+ 3") - 1))
            s.Press(s.Calc.memdown)
            ' Steps to randL, after which the first memory slot is expected to read blank.
            Do Until s.Calc.constants_Renamed.Text = "randL"
                s.Press(s.Calc.cnstadv)
            Loop
            s.Press(s.Calc.constants_Renamed)
            Assert.Equal("", CStr(s.Calc.Mem.Items(0)).Trim())
        End Using
    End Sub

    <Fact>
    Public Sub LabelTypedAfterBackspaceKeepsItsFirstLetter()
        Using s As New Session()
            ' The c key clears the display, so the letters go to the text path.
            s.Type("12" & vbBack & "crent")
            s.Press(s.Calc.labelcmd)
            ' The backspace removes the 2, and the label keeps its leading r.
            Assert.Equal("rent", s.Tape.Last())
        End Using
    End Sub

    <Fact>
    Public Sub InverseTrigBelowMinusOne()
        Using s As New Session()
            ' arctan(-2) is -63.43°, so arguments below -1 still give a result.
            s.Key("-2") : s.Trig("tan-1")
            Assert.StartsWith("-63.43", s.Calc.Display.Text)
            s.Press(s.Calc.clear)
            s.Key("1") : s.Trig("tan-1")
            Assert.Equal("tan-1 1   (= 45°)", s.Tape.Last())
            s.Press(s.Calc.clear)
            ' asinh(-2) is about -1.4436.
            s.Key("-2") : s.Trig("snh-1")
            Assert.StartsWith("-1.443", s.Calc.Display.Text)
            s.Press(s.Calc.clear)
            s.Key("-2") : s.Trig("csh-1")
            ' For -2 the inverse hyperbolic cosine shows this text instead of a number.
            Assert.Equal("value^2 < 1", s.Calc.Display.Text)
        End Using
    End Sub

    ''' <summary>A data file in the session's folder, one line a row.</summary>
    Private Sub Data(ByVal s As Session, ByVal name As String, ParamArray rows() As String)
        ' With no rows the file is created empty, which empty.txt relies on.
        File.WriteAllLines(Path.Combine(s.Folder, name), rows)
    End Sub

    ''' <summary>Types a curve-fit formula and runs the fit on the file, one iteration.</summary>
    Private Sub Fit(ByVal s As Session, ByVal formula As String, ByVal file As String)
        ' Presses FunctionSender until the iteration prompt shows. This loops for good if the
        ' prompt never appears.
        s.Type(formula)
        Do
            s.Press(s.Calc.FunctionSender)
        Loop Until s.Calc.Display.Text.StartsWith("Iteration")
        s.Key("1") : s.Press(s.Calc.FunctionSender)
        s.OnFileDialog(file)
        s.Press(s.Calc.FunctionSender)
    End Sub

    <Fact>
    Public Sub StatisticsThenRegressionAndASecondCurveFit()
        Using s As New Session()
            s.Press(s.Calc.mean)
            ' With the mean key pressed once, 2, 4 and 6 are summed.
            s.Key("2") : s.Press(s.Calc.plus) : s.Key("4") : s.Press(s.Calc.plus) : s.Key("6") : s.Press(s.Calc.equal)
            s.Press(s.Calc.clear, s.Calc.mean, s.Calc.mean)
            s.Key("3") : s.Press(s.Calc.plus) : s.Key("-5") : s.Press(s.Calc.plus) : s.Key("4") : s.Press(s.Calc.plus)
            ' Two presses select variance. For 3, -5 and 4 the mean is 2/3, and the squared
            ' deviations total 48.67, so dividing by 2 gives 24.33.
            Assert.Equal("+ $ 4.00  (s2 = 24.33)", s.Tape.Last())
            s.Key("1") : s.Press(s.Calc.equal)
            ' Adding 1 makes the mean 0.75, and the squared deviations total 48.75, so dividing by
            ' 4 gives the population variance 12.19.
            Assert.Equal("s2(pop.) = 12.19", s.Tape(s.Tape.Length - 2))
            s.Press(s.Calc.clear, s.Calc.regression)
            ' The points (1,2), (2,4) and (3,6) lie on y = 2x, so m = 2 and b = 0.
            For Each point In {({"1", "2"}), ({"2", "4"}), ({"3", "6"})}
                s.Key(point(0)) : s.Press(s.Calc.regression) : s.Key(point(1)) : s.Press(s.Calc.regression)
            Next
            Assert.Contains("m= 2   b= 0", s.Tape)
            ' A prediction with the prompt erased takes X as 0.
            s.Press(s.Calc.labelcmd)
            ' One backspace for each of the nine characters of "Select X.".
            For Each ch In "Select X." : s.Press(s.Calc.backspace) : Next
            s.Press(s.Calc.equal)
            Assert.Equal("X= 0:  Y= 0", s.Tape.Last())
            s.Press(s.Calc.clear)
            ' These rows lie on y = 2x + 1.
            Data(s, "fit.txt", "1 3", "2 5", "3 7", "4 9")
            ' Stored fits from the menu, one after another without C.
            For Each item In {s.Calc.Line, s.Calc.Line, s.Calc.Quadratic}
                item.PerformClick()
                Fit(s, "", "fit.txt")
                ' Reverse().First picks the newest iteration count, so an earlier fit cannot
                ' satisfy the check.
                Assert.Equal("Iterations= 1", s.Tape.Reverse().First(Function(l) l.StartsWith("Iterations=")))
            Next
            ' A quadratic writes C after B, so the newest coefficient line starts with C.
            Assert.StartsWith("C =", s.Tape.Reverse().First(Function(l) l.StartsWith("C =") Or l.StartsWith("B =")))
            ' Typed formulas must run after the menu fits above with nothing cleared.
            Fit(s, ":A*x+B=", "fit.txt")
            Fit(s, ":A*x^2+B*x+C=", "fit.txt")
            Assert.Contains("Iterations= 1", s.Tape)
            Assert.StartsWith("C =", s.Tape.Reverse().First(Function(l) l.StartsWith("C =") Or l.StartsWith("B =")))
        End Using
    End Sub

    <Fact>
    Public Sub UserFunctionAsksForXAgain()
        Using s As New Session()
            s.Type(":x^2=")
            s.Press(s.Calc.FunctionSender, s.Calc.FunctionSender)
            Assert.Equal("input X", s.Calc.Display.Text)
            s.Key("3") : s.Press(s.Calc.FunctionSender)
            Assert.Equal({"x =3", "y = $ 9.00"}, s.Tape.Skip(s.Tape.Length - 2))
            ' A function of x and y, with "=" pressed once on each prompt before its value.
            s.Press(s.Calc.clear)
            s.Type(":x*y+1=")
            s.Press(s.Calc.FunctionSender, s.Calc.equal)
            s.Key("2") : s.Press(s.Calc.equal, s.Calc.equal)
            s.Key("3") : s.Press(s.Calc.equal)
            Assert.Equal({"x=2 y=3", "z = $ 7.00"}, s.Tape.Skip(s.Tape.Length - 2))
        End Using
    End Sub

    <Fact>
    Public Sub MatrixDeterminantWithRowSwaps()
        Using s As New Session()
            ' The first three columns have determinant 1(-2 - 25) - 1(0 - 10) + 1(0 - 4) = -21,
            ' and the last column is the right-hand side.
            Data(s, "m.txt", "1 1 1 6", "0 2 5 -4", "2 5 -1 27")
            s.OnFileDialog("m.txt")
            s.Calc.LoadMatrix.PerformClick()
            Assert.Contains("Determinant= -21", s.Tape)
            ' Three rows of two values are refused as not square.
            Data(s, "tall.txt", "2 1", "1 3", "4 5")
            s.OnFileDialog("tall.txt")
            s.Calc.LoadMatrix.PerformClick()
            Assert.Equal("Matrix not square.", s.Tape(s.Tape.Length - 2))
            ' A 32-value row is loaded with no check of its own; the m.txt load after it must
            ' still work.
            Data(s, "wide.txt", "1 2", String.Join(" ", Enumerable.Repeat("1", 32)))
            s.OnFileDialog("wide.txt")
            s.Calc.LoadMatrix.PerformClick()
            s.OnFileDialog("m.txt")
            s.Calc.LoadMatrix.PerformClick()
            ' The trace is 1 + 2 - 1 = 2.
            Assert.Equal({"Determinant= -21", "Trace= 2"}, s.Tape.Skip(s.Tape.Length - 11).Take(2))
            ' The roots 5, 3 and -2 satisfy all three rows, each with a zero second column.
            Assert.Equal({"1.  5     0", "2.  3     0", "3.  -2     0"}, s.Tape.SkipWhile(Function(l) Not l.StartsWith("Rt#  Value")).Skip(2).Take(3))
        End Using
    End Sub

    <Fact>
    Public Sub TapeMemoryAndDataFiles()
        Using s As New Session()
            ' Eleven rows on the tape: the trial lines and seven labels.
            For Each label In {"a", "b", "c", "d", "e", "f", "g"}
                s.Type(label) : s.Press(s.Calc.labelcmd, s.Calc.clear)
            Next
            s.Press(s.Calc.Savetape)
            Dim saved = File.ReadAllLines(Path.Combine(s.Folder, "tapelist.txt"))
            ' The saved file holds three lines beyond the eleven tape rows and ends with the last
            ' label.
            Assert.Equal(3 + 11, saved.Length)
            Assert.Equal("g", saved.Last())

            ' The first save writes "ptc data.txt", and the second adds exactly one Memory-*.txt
            ' file.
            s.Calc.SaveMemory.PerformClick()
            Assert.True(File.Exists(Path.Combine(s.Folder, "ptc data.txt")))
            s.Calc.SaveMemory.PerformClick()
            Assert.Single(Directory.GetFiles(s.Folder, "Memory-*.txt"))

            ' A refused curve-fit file is closed, so the loads after it work.
            Data(s, "bad.txt", "1 3", "2 x")
            Fit(s, ":A*x+B=", "bad.txt")
            ' The message names the second row, whose y value is not a number.
            Assert.Equal("bad data k=2", s.Calc.Display.Text)
            Data(s, "empty.txt")
            s.Press(s.Calc.clear)
            Fit(s, ":A*x+B=", "empty.txt")
            Assert.Equal("Bad data file.", s.Calc.Display.Text)
            Data(s, "short.txt", "1 2 3", "4 5")
            s.OnFileDialog("short.txt")
            s.Calc.MulRegression.PerformClick()
            ' Rows of unequal length are refused for multiple regression.
            Assert.Equal("/////Bad data file", s.Calc.Display.Text)
            Data(s, "xy.txt", "1 2", "3", "4 5")
            ' Loading the same file twice must show the plot twice, even though one row holds a
            ' single value.
            For pass = 1 To 2
                s.OnFileDialog("xy.txt")
                s.Calc.DisplayData.PerformClick()
            Next
            Assert.Equal(2, s.Tape.Count(Function(l) l = "Dataset shown as XY plot."))
        End Using
    End Sub

    <Fact>
    Public Sub PieChartTakesElevenSlices()
        Using s As New Session()
            For slice = 1 To 11
                ' Each typed slice has a label, a value and a percent sign.
                s.Type("s" & slice & " " & slice & "%")
            Next
            Assert.Contains("s11", String.Join(" ", s.Tape))
        End Using
        ' A second file makes a pie of its own.
        Using s As New Session()
            Data(s, "p1.txt", "10 a", "30 b")
            Data(s, "p2.txt", "1 c", "3 d")
            For Each f In {"p1.txt", "p2.txt"}
                s.OnFileDialog(f) : s.Calc.PieChart.PerformClick()
            Next
            ' Only the second file's slices are listed: 1 and 3 total 4, giving 25% and 75%.
            Assert.Equal({"1  c  25%", "3  d  75%", "----------", "4"}, s.Tape.Skip(s.Tape.Length - 5).Take(4))
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationCodeOfTheWrongLengthIsRefused()
        Using s As New Session()
            ' The dialog is answered with a three-character code, which must be refused.
            s.OnDialog(Of PapertapeCalculator.registerblock)(Sub(d)
                                                                 d.NameBox.Text = "Jane Smith"
                                                                 d.CodeBox.Text = "ABC"
                                                                 d.Register.PerformClick()
                                                             End Sub)
            s.Calc.Register.PerformClick()
            Assert.Equal("Check code.", s.Calc.Display.Text)
            ' The refusal shows as two "No Registration." lines and a hint to check the name and
            ' code.
            Assert.Equal({"No Registration.", "No Registration.", "Check name and code."}, s.Tape.Skip(s.Tape.Length - 3))
        End Using
    End Sub

    <Fact>
    Public Sub TapeArraysGrowAndResizeInTheCallersHands()
        Using s As New Session()
            Dim tape() As String = {"a", "b", "c"}
            ' The caller's array is expected to grow to 11 elements, upper bound 10, and to keep
            ' its old entries.
            s.Calc.growarray(tape, 2, 10)
            Assert.Equal(11, tape.Length)
            Assert.Equal("c", tape(2))
            s.Calc.myredim(tape)
            ' myredim is expected to resize the same variable to 51 elements.
            Assert.Equal(51, tape.Length)
        End Using
    End Sub
End Class
