' Applies the one-argument function or unit conversion named by the Conversion_Renamed label to
' the displayed number, writes a tape line through liste, and lets other keys step that label, or
' the trig function label, through fixed cycles. The conversion handler runs its guards in order:
' the error flag, the number base, qualify and check100. It then computes the result, formats it
' through processnumber into stump, adds a unit suffix, and prints unless rgon is set. Last, it
' resets the shared entry state (operationexecute, decimalcount, runner, memread and others) and
' may call expbox. The stepping handlers only change labels and copy the new label into
' conversionhold or trigfunctionhold.
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form

	'CALCULATOR

    Private Sub Conversion_Renamed_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Conversion_Renamed.Click

        'degree sign should preceed conversion sign e.g°C


        If eror = 0 Then
            ' Non-numeric text outside hex leaves without touching any state, unlike the resets at
            ' the end.
            If IsNumeric((Display.Text)) = False And BASEset.Text <> "hex" Then

                Exit Sub
            End If


            ' In hex mode this key converts nothing: after inputsupport it types the hex digit B
            ' onto the display.
            If eror = 0 And BASEset.Text = "hex" Then ' true string comparison wanted here
                inputsupport()
                Display.Text = Display.Text & "B"
                Exit Sub
            End If

            ' Any base other than "dec" and "hex" leaves here, so conversions only run on decimal
            ' input.
            If BASEset.Text <> "dec" Then

                Exit Sub

            End If

            If eror <> 0 Then
                Exit Sub
            End If


            fixdecimal() ' this corrects error which occurs if user fails to longpress allccbe after using the little equal prior to the conversion operation.

            response = 0 '0= false on input error, and last number op not flashing, response is 1 on last number op error. It means no execution of any sort
            response = qualify(Display.Text)
            ' A False from qualify shows a prompt and sets only operationexecute and decimalcount.
            ' Like the goeror = 2 path below, it exits before the full reset at the end.
            If response = False Then
                Display.Text = "Re-enter." 'put this here to reset flashing last number whether op is pressed next or not
                operationexecute = 1
                decimalcount = 0

                'op flash only
                Exit Sub
            End If

            ' check100 reports through goeror; the value 2 aborts the conversion with the same
            ' partial reset.
            Call check100()
            If goeror = 2 Then
                operationexecute = 1
                decimalcount = 0
                'op flash only
                Exit Sub
            End If
            ' This is taken before the Select overwrites the display, so the tape can show operand
            ' and result together.
            runner = Display.Text ' to remember the converted number e.g the tan if 45 gets converted.


            ' A label matching no case leaves the display unchanged, but the value is still
            ' formatted, printed and reset below.
            Select Case Conversion_Renamed.Text

                '//////////////////////////////////////////////
                'exponents
                '//////////////////////////////////////////////
                Case "log"
                    ' Only log goes through getLOG; the other functions call Math or the ^
                    ' operator directly.
                    Display.Text = getLOG((Display.Text))

                Case "ln"
                    ' Math.Log returns -Infinity for 0 and NaN for negatives, and CStr turns these
                    ' into display text.
                    Display.Text = CStr(Math.Log(CDbl(Display.Text)))

                Case "10^"
                    Display.Text = CStr(10.0# ^ CDbl(Display.Text))

                Case "e^"
                    ' A literal value of e is used, so an input of 1 shows 2.71828182845905.
                    Display.Text = CStr(2.71828182845905 ^ CDbl(Display.Text))

                    '//////////////////////////////////////////////
                    'degree conversions
                    '//////////////////////////////////////////////
                Case "°F>C"

                    ' Example: 212 gives 5/9*180 = 100. The field degree holds the source unit,
                    ' which is appended to the operand in the tape line.
                    Display.Text = CStr(5 / 9 * (CDbl(Display.Text) - 32))
                    degree = "°F"
                Case "°C>F"

                    ' Example: 100 gives 1.8*100+32 = 212.
                    Display.Text = CStr(1.8 * CDbl(Display.Text) + 32)
                    degree = "°C"

                Case "°C>K"

                    ' Example: 0 gives 273.15.
                    Display.Text = CStr(CDbl(Display.Text) + 273.15)
                    degree = "°C"

                Case "K>°C"

                    Display.Text = CStr(CDbl(Display.Text) - 273.15)
                    ' Two spaces pad "K" to the width of the two-character "°C".
                    degree = "  K"

                    '//////////////////////////////////////////////
                    'factorial
                    '//////////////////////////////////////////////

                Case "n!"
                    ' Int rounds down before the loop, and runner is re-set so the tape shows the
                    ' truncated operand: 4.7 becomes 4 and gives 24. A negative such as -2.5
                    ' becomes -3, the loop does not run, and the result is 1.
                    Display.Text = CStr(Int(CDbl(Display.Text)))
                    runner = Display.Text
                    If CDbl(Display.Text) = 0 Then
                        Display.Text = CStr(1)
                    Else
                        jfact = 1
                        For i = 1 To CInt(CDbl(Display.Text))
                            jfact = jfact * i
                        Next
                        ' Str puts a leading space before non-negative numbers, unlike the CStr
                        ' used in the other cases.
                        Display.Text = Str(jfact)
                    End If

                    '//////////////////////////////////////////////
                    'unit conversions
                    '//////////////////////////////////////////////

                Case "'>m"

                    ' 3.280833333 is taken as feet per metre, so 3.280833333 ft gives 1.
                    Display.Text = CStr(CDbl(Display.Text) / 3.280833333) 'ft to meter

                Case "m>'"

                    Display.Text = CStr(CDbl(Display.Text) * 3.280833333) 'meter to ft

                Case "l>q"

                    Display.Text = CStr(CDbl(Display.Text) * 1.05671) 'liter to quart

                Case "q>l"

                    Display.Text = CStr(CDbl(Display.Text) / 1.05671) 'quart to liter

                Case "k>p"

                    Display.Text = CStr(CDbl(Display.Text) * 2.204622341) 'kg to pounds

                Case "p>k"

                    Display.Text = CStr(CDbl(Display.Text) / 2.204622341) 'pounds to kg

                    '//////////////////////////////////////////////
                    'Radians
                    '//////////////////////////////////////////////

                Case "°>r"

                    ' Example: 180 gives Math.PI.
                    Display.Text = CStr(CDbl(Display.Text) * Math.PI / 180)

                Case "r>°"

                    Display.Text = CStr(CDbl(Display.Text) / (Math.PI / 180))

                    '//////////////////////////////////////////////
                    'degree sec min
                    '//////////////////////////////////////////////
                Case "dms"

                    ' Fix truncates toward zero, so a negative angle keeps its sign in every part.
                    ' Example: 10.5125 gives degrees 10 and fraction .5125, then minutes
                    ' Fix(30.75) = 30 with .75 left, so seconds 45. The display is not changed;
                    ' only runner2 shows the result.
                    degrees = Fix(CDbl(Display.Text))
                    fractionaldegrees = CDbl(Display.Text) - degrees

                    minutes = Fix(fractionaldegrees * 60)
                    fractionalminutes = fractionaldegrees * 60 - minutes

                    ' On the first dms use, iii is 0: the decimal places are set to 1 and the
                    ' ChkCurrency_Click handler runs with placeholder arguments. After that, iii
                    ' stays 1, so later presses keep whatever precision the user has chosen.
                    If iii = 0 Then
                        Decimalplaces.Text = "1"
                        Call ChkCurrency_Click(nosender, noargs)
                        iii = 1 '1 means option button is selected]
                    End If


                    ' The rounding uses the digit count typed in Decimalplaces.
                    seconds = Math.Round(fractionalminutes * 60, CInt(Decimalplaces.Text))
                    ' Rounding can reach 60. Example: 10.9999999 gives minutes 59 and seconds
                    ' 59.99964, which round to 60.0. The carry makes minutes 60, and the next line
                    ' turns that into degrees 11 and minutes 0. Math.Sign keeps the carry correct
                    ' for negative angles.
                    If Math.Abs(seconds) = 60 Then minutes = minutes + Math.Sign(seconds) : seconds = 0
                    If Math.Abs(minutes) = 60 Then degrees = degrees + Math.Sign(minutes) : minutes = 0
                    fractionalseconds = fractionalminutes * 60 - seconds

                    '//////////////////////////////////////////////
                    'engineering
                    '//////////////////////////////////////////////

                Case "J>c"

                    ' Example: 1000 J gives 238.9.
                    Display.Text = CStr(CDbl(Display.Text) * 0.2389)

                Case "c>J"

                    Display.Text = CStr(CDbl(Display.Text) / 0.2389)

                Case "a>P"

                    ' Example: 2 gives 202650.
                    Display.Text = CStr(CDbl(Display.Text) * 101325)

                Case "P>a"

                    Display.Text = CStr(CDbl(Display.Text) / 101325) 'pascals into atmosphere




            End Select
            'the selct closes here, the rest goes on after conversion has taken place


            'operations

            Call processnumber(Display.Text)
            ' runner2 takes the text that processnumber left in stump for the result.
            runner2 = stump

            ' For the four temperature labels and dms, the label is saved in store and blanked, so
            ' the tape line built below shows no label. Instead the units are attached: 212 with
            ' °F>C prints as "212°F   (= 100°C)" after the operation prefix.
            If Conversion_Renamed.Text = "°F>C" Then
                runner2 = runner2 & "°C"

                store = Conversion_Renamed.Text
                Conversion_Renamed.Text = ""

            End If

            If Conversion_Renamed.Text = "°C>F" Then
                runner2 = runner2 & "°F"

                store = Conversion_Renamed.Text
                Conversion_Renamed.Text = ""
            End If

            If Conversion_Renamed.Text = "°C>K" Then
                runner2 = runner2 & "  K"

                store = Conversion_Renamed.Text
                Conversion_Renamed.Text = ""
            End If

            If Conversion_Renamed.Text = "K>°C" Then
                runner2 = runner2 & "°C"

                store = Conversion_Renamed.Text
                Conversion_Renamed.Text = ""
            End If

            If Conversion_Renamed.Text = "dms" Then

                ' The formatted number is replaced by a degree-minute-second string, e.g. 10.5125
                ' becomes 10°30'45''.
                runner2 = CStr(degrees) & "°" & CStr(minutes) & "'" & CStr(seconds) & "''"

                store = Conversion_Renamed.Text
                Conversion_Renamed.Text = ""

                ' The operand then prints as 10.5125°.
                degree = "°"
            End If

            'bypass printing too
            If rgon = 0 Then


                ' A nonzero konstanttrap prefixes the line with "K". A nonzero memread adds the
                ' memory slot, where Str gives a leading space, as in "(m 3)".
                If konstanttrap = 0 Then
                    If memread = 0 Then
                        liste(operation & Conversion_Renamed.Text & " " & runner & degree & "   (= " & runner2 & ")") 'print
                    Else
                        memred = "  (m" & Str(memset) & ")"
                        liste(operation & Conversion_Renamed.Text & " " & runner & degree & memred & "   (= " & runner2 & ")")
                    End If
                Else
                    liste("K" & operation & Conversion_Renamed.Text & " " & runner & degree & "   (= " & runner2 & ")")

                End If

                ' preprint is set only when a tape line was written.
                preprint = 1
            End If

            ' store is empty for every other label, so only a blanked label is restored, whether
            ' or not a tape line was written.
            If store <> "" Then
                Conversion_Renamed.Text = store
            End If

            ' store is cleared so a later press cannot restore a stale label.
            store = ""


        End If

        ' These resets run after a completed conversion and also when eror was nonzero on entry,
        ' but not after any of the early Exit Subs above.
        operationexecute = 1
        decimalcount = 0
        degree = ""
        runner = ""
        runner2 = ""
        digitcount = 1 'cos the var is not set anymore (use of display is encouraged) gets 1% and sqr correctly
        memread = 0 'must reset
        memred = ""
        pii = 0 'in case the expbox takes over due to errors in inverting


        ' expbox is called only in decimal mode, and only when both iACTIVE and pACTIVE are zero.
        If BASEset.Text = "dec" Then
            If iACTIVE = 0 And pACTIVE = 0 Then
                Call expbox()
            End If
        End If
        ' Focus goes back to the equal key so keyboard input continues there.
        equal.Focus()
    End Sub
    ''' <summary>
    ''' Steps the label one place back. From log it wraps to dms. Below r&gt;° the order runs dms,
    ''' P&gt;a, a&gt;P, c&gt;J, J&gt;c, r&gt;°. A label not listed stays as it is.
    ''' </summary>
    Private Sub conversionreverse_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles conversionreverse.Click
        If ((eror <> 0)) Then ' 99.9 ERROR CHECKING
            Exit Sub
        End If

        Select Case Conversion_Renamed.Text

            '//////////////////////////////////////////////
            'exponents
            '//////////////////////////////////////////////
            Case "log"
                Conversion_Renamed.Text = "dms"

            Case "ln"
                Conversion_Renamed.Text = "log"

            Case "10^"
                Conversion_Renamed.Text = "ln"

            Case "e^"
                Conversion_Renamed.Text = "10^"

                '//////////////////////////////////////////////
                'factorial
                '//////////////////////////////////////////////

            Case "n!"
                Conversion_Renamed.Text = "e^"

                '//////////////////////////////////////////////
                'degree conversions
                '//////////////////////////////////////////////

            Case "°F>C"

                Conversion_Renamed.Text = "n!"

            Case "°C>F"

                Conversion_Renamed.Text = "°F>C"

            Case "°C>K"

                Conversion_Renamed.Text = "°C>F"

            Case "K>°C"

                Conversion_Renamed.Text = "°C>K"

                '//////////////////////////////////////////////
                'unit conversions
                '//////////////////////////////////////////////

            Case "'>m"

                Conversion_Renamed.Text = "K>°C"

            Case "m>'"

                Conversion_Renamed.Text = "'>m" 'ft to meter

            Case "l>q"

                Conversion_Renamed.Text = "m>'" 'meter to ft

            Case "q>l"

                Conversion_Renamed.Text = "l>q" 'liter to quart

            Case "k>p"

                Conversion_Renamed.Text = "q>l" 'quart to liter

            Case "p>k"

                Conversion_Renamed.Text = "k>p" 'kg to pounds

                '//////////////////////////////////////////////
                'Radians
                '//////////////////////////////////////////////

            Case "°>r"

                Conversion_Renamed.Text = "p>k"
            Case "r>°"

                Conversion_Renamed.Text = "°>r"


                '//////////////////////////////////////////////
                'engineering
                '//////////////////////////////////////////////

            Case "J>c"

                Conversion_Renamed.Text = "r>°"

            Case "c>J"

                Conversion_Renamed.Text = "J>c"

            Case "a>P"

                Conversion_Renamed.Text = "c>J"

            Case "P>a"

                Conversion_Renamed.Text = "a>P"

            Case "dms"

                Conversion_Renamed.Text = "P>a"
        End Select
        ' conversionhold gets the current label even when no case matched.
        conversionhold = Conversion_Renamed.Text
        equal.Focus()
    End Sub
    ''' <summary>
    ''' Steps the label forward through log, ln, 10^, e^, n!, the four temperature conversions, the
    ''' six unit conversions, °&gt;r, r&gt;°, c&gt;J, J&gt;c, a&gt;P, P&gt;a and dms. From dms it
    ''' wraps back to log.
    ''' </summary>
    Private Sub ConversionAdv_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ConversionAdv.Click
        If ((eror <> 0)) Then ' 99.9 ERROR CHECKING
            Exit Sub
        End If

        Select Case Conversion_Renamed.Text

            '//////////////////////////////////////////////
            'exponents
            '//////////////////////////////////////////////
            Case "log"
                Conversion_Renamed.Text = "ln"

            Case "ln"
                Conversion_Renamed.Text = "10^"

            Case "10^"
                Conversion_Renamed.Text = "e^"

            Case "e^"
                Conversion_Renamed.Text = "n!"

                '//////////////////////////////////////////////
                'factorial
                '//////////////////////////////////////////////

            Case "n!"
                Conversion_Renamed.Text = "°F>C"

                '//////////////////////////////////////////////
                'degree conversions
                '//////////////////////////////////////////////

            Case "°F>C"

                Conversion_Renamed.Text = "°C>F"

            Case "°C>F"

                Conversion_Renamed.Text = "°C>K"

            Case "°C>K"

                Conversion_Renamed.Text = "K>°C"

                '//////////////////////////////////////////////
                'unit conversions
                '//////////////////////////////////////////////

            Case "K>°C"

                Conversion_Renamed.Text = "'>m" 'ft to meter

            Case "'>m"

                Conversion_Renamed.Text = "m>'" 'meter to ft

            Case "m>'"

                Conversion_Renamed.Text = "l>q" 'liter to quart

            Case "l>q"

                Conversion_Renamed.Text = "q>l" 'quart to liter

            Case "q>l"

                Conversion_Renamed.Text = "k>p" 'kg to pounds

            Case "k>p"

                Conversion_Renamed.Text = "p>k" 'pounds to kg

                '//////////////////////////////////////////////
                'Radians
                '//////////////////////////////////////////////

            Case "p>k"

                Conversion_Renamed.Text = "°>r"
            Case "°>r"

                Conversion_Renamed.Text = "r>°"


                '//////////////////////////////////////////////
                'engineering
                '//////////////////////////////////////////////

            Case "r>°"

                Conversion_Renamed.Text = "c>J"

            Case "c>J"

                Conversion_Renamed.Text = "J>c"

            Case "J>c"

                Conversion_Renamed.Text = "a>P"

            Case "a>P"

                Conversion_Renamed.Text = "P>a"

            Case "P>a"

                Conversion_Renamed.Text = "dms"

            Case "dms"

                Conversion_Renamed.Text = "log"

        End Select
        ' This keeps the label in conversionhold, the same as the backward key does.
        conversionhold = Conversion_Renamed.Text
        equal.Focus()

    End Sub
    ''' <summary>
    ''' Steps the trig label backward through cos, sin, tan, their inverses, the hyperbolics and
    ''' their inverses, then sec, csc and cot. From cos it wraps to cot. Nothing happens while eror
    ''' is nonzero.
    ''' </summary>
    Private Sub trigback_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles trigback.Click
        If ((eror <> 0)) Then ' 99.9 ERROR CHECKING
            Exit Sub
        End If

        Select Case trigfunction.Text

            Case "cos"

                trigfunction.Text = "cot"
            Case "sin"

                trigfunction.Text = "cos"
            Case "tan"

                trigfunction.Text = "sin"
            Case "cos-1"

                trigfunction.Text = "tan"
            Case "sin-1"

                trigfunction.Text = "cos-1"
            Case "tan-1"

                trigfunction.Text = "sin-1"
            Case "cosh"

                trigfunction.Text = "tan-1"
            Case "sinh"

                trigfunction.Text = "cosh"
            Case "tanh"

                trigfunction.Text = "sinh"
            Case "csh-1"

                trigfunction.Text = "tanh"
            Case "snh-1"

                trigfunction.Text = "csh-1"
            Case "tnh-1"

                trigfunction.Text = "snh-1"
            Case "sec"

                trigfunction.Text = "tnh-1"
            Case "csc"

                trigfunction.Text = "sec"
            Case "cot"

                trigfunction.Text = "csc"

        End Select
        ' trigfunctionhold is updated even when the label matched no case and stayed the same.
        trigfunctionhold = trigfunction.Text
        equal.Focus()
    End Sub
End Class
