''' <summary>
''' Checks the calculator's modal forms. Before each click on the key that opens a dialog, OnDialog
''' queues an action that fills and closes the next dialog of the given type. Registration refuses
''' blank and wrong codes, and a cancel leaves the tape and the display as they were. The entry
''' block either passes its text into the calculator or prints it as a title, and the help window
''' shows the guide without blocking the keypad afterwards.
''' </summary>
Public Class DialogTests
    <Fact>
    Public Sub RegistrationRefusesBlankAndWrongEntriesAndCancelChangesNothing()
        Using s As New Session()
            s.OnDialog(Of PapertapeCalculator.registerblock)(Sub(d) d.Register.PerformClick())
            s.Calc.Register.PerformClick()
            ' Clicking Register on an empty form prints both refusal lines.
            Assert.Equal({"Blank entries.", "No Registration."}, s.Tape.Skip(s.Tape.Length - 2))

            s.OnDialog(Of PapertapeCalculator.registerblock)(Sub(d)
                                                                 d.NameBox.Text = "Jane Smith"
                                                                 d.CodeBox.Text = "ABCDEFGHIJKLMNOPQRSTUVWXY"
                                                                 d.Register.PerformClick()
                                                             End Sub)
            s.Calc.Register.PerformClick()
            Assert.Equal("Check code.", s.Calc.Display.Text)
            ' A refused code leaves the acceptance file holding just its single acceptance line.
            Assert.Equal({"I accept the conditions."}, File.ReadAllLines(Path.Combine(s.Folder, "PTacceptance.txt")))

            Dim rows = s.Tape.Length
            s.OnDialog(Of PapertapeCalculator.registerblock)(Sub(d) d.Cancelbutton.PerformClick())
            s.Calc.Register.PerformClick()
            ' The non-empty Cancelbutton.Tag marks a cancel, so the tape gains no row and the
            ' prompt stays.
            Assert.Equal(rows, s.Tape.Length)
            Assert.Equal("Check code.", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EntryBlockTakesTextOrPrintsATitle()
        Using s As New Session()
            ' The first entry fills the empty memory, the next goes on the tape.
            For Each entry In {"rent", "food"}
                s.OnDialog(Of PapertapeCalculator.entryblock)(Sub(d)
                                                                  d.TextBox1.Text = entry
                                                                  d.Button1.PerformClick()
                                                              End Sub)
                s.Calc.ToEntryBlock.PerformClick()
                Assert.Equal(entry, s.Calc.Display.Text)
            Next
            ' The entry is stored in memory with a leading space.
            Assert.Equal(" rent", s.Calc.Mem.Items(0))
            Assert.Equal("food", s.Tape.Last())

            s.OnDialog(Of PapertapeCalculator.entryblock)(Sub(d)
                                                              d.TextBox1.Text = "Sales 2026"
                                                              d.Button2.PerformClick()
                                                          End Sub)
            s.Calc.ToEntryBlock.PerformClick()
            Assert.Equal("Sales 2026", s.Tape.Last())
            ' Button2 prints the title on the tape without replacing the display's last entry.
            Assert.Equal("food", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsTheGuideAndTheKeysStillWork()
        Using s As New Session()
            Dim guide = ""
            s.OnDialog(Of PapertapeCalculator.Instruct)(Sub(d)
                                                            guide = d.RichTextBox1.Text
                                                            d.Close()
                                                        End Sub)
            s.Calc.help.PerformClick()
            Assert.Contains("Papertape Calculator - a short guide", guide)
            s.Key("2") : s.Press(s.Calc.plus) : s.Key("3") : s.Press(s.Calc.equal)
            ' This checks that the keypad still adds after the help form has closed.
            Assert.Equal("5", s.Calc.Display.Text.Trim())
        End Using
    End Sub
End Class
