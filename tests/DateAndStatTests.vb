''' <summary>
''' Checks the date keys, the area-under-curve keys and the grouped statistics against the tape and
''' the display. Each test picks a function, types dates prefixed with @ or enters numbers, and
''' compares the last tape lines or the prompt the round returns to. One test reads its grouped data
''' from a file chosen through the file dialog, and the last one feeds invalid dates and values.
''' </summary>
Public Class DateAndStatTests
    <Fact>
    Public Sub DayOfWeek()
        Using s As New Session()
            s.Calc.DayOfWeek.PerformClick()
            s.Type("@7/4/2026") : s.Calc.ENTER.PerformClick()
            Assert.Equal({"@7/4/2026", "= Saturday", ""}, s.Tape.Skip(s.Tape.Length - 3))
            Assert.Equal("Enter Date", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DateFromNumberOfDays()
        Using s As New Session()
            s.Calc.DateFromDays.PerformClick()
            s.Type("@1/1/2026") : s.Calc.ENTER.PerformClick()
            s.Enter("59")
            ' January's 31 days and February's 28 take 1/1 forward 59 days to 3/1.
            Assert.Equal({"@1/1/2026", "+ 59 days", "------------", "= 3/1/2026  Sunday", ""}, s.Tape.Skip(s.Tape.Length - 5))
        End Using
    End Sub

    <Fact>
    Public Sub DaysBetweenDates()
        Using s As New Session()
            s.Calc.DaysBetweenDates.PerformClick()
            s.Type("@1/1/2026") : s.Calc.ENTER.PerformClick()
            Assert.Equal("Second Date", s.Calc.Display.Text)
            s.Type("@12/25/2026=") : s.Calc.ENTER.PerformClick()
            ' From 1/1 to 12/25 is 358 days, since 12/25 is the 359th day of 2026.
            Assert.Equal({"First Date: 1/1/2026", "Second Date: 12/25/2026", "------------", "= 358 days", ""}, s.Tape.Skip(s.Tape.Length - 5))
            ' Recalling a tape line puts its date back in the display with the @ prefix.
            s.Press(s.Calc.clear) : s.Recall("First Date: 1/1/2026")
            Assert.Equal("@1/1/2026", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AreaUnderNormalCurveAndParabola()
        Using s As New Session()
            s.Calc.NormalCurve.PerformClick()
            s.Enter("0", "1", "-1", "1")
            Assert.Equal({"Area= 0.68", ""}, s.Tape.Skip(s.Tape.Length - 2))
            s.Calc.parabola.PerformClick()
            s.Enter("1", "0", "0", "0", "3")
            ' x² from 0 to 3 integrates to 27/3 = 9.
            Assert.Equal({"Area= 9", ""}, s.Tape.Skip(s.Tape.Length - 2))
            Assert.Equal("X (lower limit)", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AreaUnderUserCurve()
        Using s As New Session()
            s.Type(":x^2=")
            s.Calc.UserCurve.PerformClick()
            s.Enter("0", "3")
            Assert.Equal({"Area= 9", ""}, s.Tape.Skip(s.Tape.Length - 2))
        End Using
    End Sub

    <Fact>
    Public Sub GroupedMeanAndStdDevByKeypadAndFromFile()
        Using s As New Session()
            s.Calc.Meangroup2.PerformClick()
            s.Enter("2", "3", "4", "1")
            ' The values 2 ×3 and 4 ×1 average (6 + 4) / 4 = 2.5; each row shows the value, its
            ' count and the running result.
            Assert.Equal("4   1    2.5", s.Tape.Last())
            s.Calc.StdDevGroup2.PerformClick()
            s.Press(s.Calc.plus)
            ' The pairs from the mean round carry over: the variance is (3·0.25 + 2.25) / 4 =
            ' 0.75, and its root 0.866 rounds to 0.87.
            Assert.Equal("s(pop)= $ 0.87", s.Tape.Reverse().Skip(1).First())

            File.WriteAllText(Path.Combine(s.Folder, "group.txt"), "2 3" & vbCrLf & "4 1" & vbCrLf)
            s.OnFileDialog("group.txt")
            s.Calc.GRStdDev.PerformClick()
            ' Each file line holds a value and its count; after one value the deviation is 0.
            Assert.Equal({"2   3    0", "4   1    0.87"}, s.Tape.Skip(s.Tape.Length - 2))
        End Using
    End Sub

    <Fact>
    Public Sub GroupedMedianAndMode()
        Using s As New Session()
            s.Calc.mediangroup2.PerformClick()
            s.Enter("2", "3", "4", "1", "5", "2")
            ' Sorted, the data are 2,2,2,4,5,5, whose middle pair is 2 and 4, so the median is 3.
            Assert.Equal("5   2    3", s.Tape.Last())
            s.Calc.modegroup2.PerformClick()
            s.Press(s.Calc.plus)
            s.Enter("2", "1", "7", "4", "3", "4")
            ' The row shows 3, while 7 and 3 share the highest entered count of 4.
            Assert.Equal("3   4    3", s.Tape.Last())
        End Using
    End Sub

    <Fact>
    Public Sub BadEntriesAndBadDates()
        Using s As New Session()
            s.Calc.DayOfWeek.PerformClick()
            s.Type("@13/45/2026") : s.Calc.ENTER.PerformClick()
            Assert.Equal("Bad date. Precede with '@'.", s.Tape.Last())
            Assert.Equal("Enter Date", s.Calc.Display.Text)
            s.Calc.NormalCurve.PerformClick()
            s.Enter("0", "0")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.Meangroup2.PerformClick()
            s.Calc.ENTER.PerformClick()
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Enter("2", "0")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
        End Using
    End Sub
End Class
