<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub FirstStartShowsTheEulaAndTheTrial()
        Using s As New Session()
            Assert.Equal(1, s.EulaShown)
            ' Accepting the EULA writes this line to the acceptance file in the session folder.
            Assert.Equal("I accept the conditions.", File.ReadAllLines(Path.Combine(s.Folder, "PTacceptance.txt"))(0))
            ' A first run opens the tape with the trial notices.
            Assert.Equal({"Unregistered version.", "31 of the trial days remain.", "Full Calculator Function."}, s.Tape.Take(3))
        End Using
    End Sub

    <Fact>
    Public Sub SecondStartSkipsTheEula()
        Using s As New Session()
            s.Close()
            s.Start()
            ' The count stays at 1 because the restart reuses the folder where the first start
            ' recorded its acceptance.
            Assert.Equal(1, s.EulaShown)
            Assert.Contains("31 of the trial days remain.", s.Tape)
        End Using
    End Sub

    <Fact>
    Public Sub KeypadSum()
        Using s As New Session()
            s.Key("12") : s.Press(s.Calc.plus) : s.Key("30") : s.Press(s.Calc.equal)
            Assert.Equal("42", s.Calc.Display.Text.Trim())
            ' The first four non-empty lines come from start-up.
            Assert.Equal({"$ 12.00", "+ $ 30.00", "-----------", "= $ 42.00"}, s.Tape.Where(Function(l) l <> "").Skip(4))
        End Using
    End Sub
End Class
