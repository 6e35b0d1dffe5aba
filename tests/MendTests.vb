Public Class MendTests
    <Fact>
    Public Sub CurrencyFormatAndBarGraph()
        Using s As New Session()
            s.Calc.USAdollar.PerformClick()
            s.Key("1234.5") : s.Press(s.Calc.plus) : s.Key("0") : s.Press(s.Calc.equal)
            Assert.Equal("= $ 1,234.50", s.Tape.Last(Function(l) l <> ""))
            s.Key("0") : s.Press(s.Calc.minus) : s.Key("5") : s.Press(s.Calc.equal)
            Assert.Equal("= ($ 5.00)", s.Tape.Last(Function(l) l <> ""))
            File.WriteAllText(Path.Combine(s.Folder, "bars.txt"), "3" & vbCrLf & "5" & vbCrLf & "4" & vbCrLf)
            s.OnFileDialog("bars.txt")
            s.Calc.BarGraph.PerformClick()
            Assert.Contains("Data Points= 3", s.Tape)
            Assert.DoesNotContain("Bad data set.", s.Tape)
        End Using
    End Sub

    <Fact>
    Public Sub MemoryZeroAddsAndSubtracts()
        Using s As New Session()
            s.Key("5") : s.Press(s.Calc.addmemory, s.Calc.clear)
            s.Key("3") : s.Press(s.Calc.addmemory, s.Calc.clear)
            s.Key("2") : s.Press(s.Calc.submemory)
            Assert.Equal("6", CStr(s.Calc.Mem.Items(0)).Trim())
        End Using
    End Sub

    ''' <summary>The rectangular value of a polar text "r \ angle".</summary>
    Private Function Rectangular(ByVal polar As String) As Double()
        Dim parts = polar.Replace("°", "").Split("\"c)
        Dim r = Val(parts(0)), a = If(parts.Length > 1, Val(parts(1)), 0) * Math.PI / 180
        Return {Math.Round(r * Math.Cos(a), 2), Math.Round(r * Math.Sin(a), 2)}
    End Function

    <Fact>
    Public Sub PolarFormsConvertBack()
        Using s As New Session()
            For Each c In {({"0", "-4"}), ({"3", "-3"}), ({"-3", "3"}), ({"5", "0"})}
                s.Press(s.Calc.clear)
                s.Key(c(0)) : s.Press(s.Calc.Bttni) : s.Key(c(1))
                s.Press(s.Calc.BttnP)
                Assert.Equal({Val(c(0)), Val(c(1))}, Rectangular(s.Calc.Display.Text))
            Next
            s.Press(s.Calc.clear)
            Dim watch = Stopwatch.StartNew()
            s.Key("2") : s.Press(s.Calc.BttnP) : s.Key("45") : s.Press(s.Calc.times) : s.Key("1") : s.Press(s.Calc.equal)
            Assert.Equal({1.41, 1.41}, Rectangular(s.Calc.Display.Text))
            s.Press(s.Calc.clear)
            s.Key("0.999") : s.Trig("tan-1")
            Assert.StartsWith("44.97", s.Calc.Display.Text)
            Assert.InRange(watch.ElapsedMilliseconds, 0, 3000)
        End Using
    End Sub

    <Fact>
    Public Sub ConstantInASumAndItsLabelAfterClear()
        Using s As New Session()
            s.Key("2") : s.Press(s.Calc.times) : s.Press(s.Calc.constants_Renamed) : s.Press(s.Calc.equal)
            Assert.StartsWith("6.28", s.Calc.Display.Text)
            s.Press(s.Calc.clear)
            s.Press(s.Calc.cnstadv, s.Calc.constants_Renamed, s.Calc.clear)
            s.Key("2") : s.Press(s.Calc.plus) : s.Key("3") : s.Press(s.Calc.equal)
            Dim tape = s.Tape
            Assert.Equal("2", tape(Array.LastIndexOf(tape, "+ 3") - 1))
        End Using
    End Sub

    <Fact>
    Public Sub LabelTypedAfterBackspaceKeepsItsFirstLetter()
        Using s As New Session()
            ' The c key clears the display, so the letters go to the text path.
            s.Type("12" & vbBack & "crent")
            s.Press(s.Calc.labelcmd)
            Assert.Equal("rent", s.Tape.Last())
        End Using
    End Sub
End Class
