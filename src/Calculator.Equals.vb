' Handles the equals key of the calculator form. Special entries (molecular weights, user
' functions, equations, regressions) are first routed to their own handlers. Otherwise the method
' parses the pending second operand in the active base, echoes it to the paper tape, and runs the
' pending operation on firstnumber and secondnumber, or on their currency twins ending in c. It
' then prints and displays the result. Almost all state lives in shared form-level fields: opec
' and operation mark a pending operation, digitcount records keyed digits, getmean selects a
' statistics mode, konstanttrap keeps constant mode, iACTIVE and pACTIVE flag complex and polar
' entry, and Label4 chooses Real or Currency arithmetic. Conversion failures in Currency mode jump
' to DollarCheck, and the tail of the method resets per-calculation fields unless constant mode
' restores the first operand.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    Private Sub equal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles equal.Click
        ' A latched error blocks every press of this key, so the eror = 0 test that follows is
        ' always true when reached.
        If eror <> 0 Then Exit Sub
        Dim ad As String
        If eror = 0 Then
            ' In Currency mode a complex or polar entry is first passed to ChkCurrency_Click
            ' before anything else runs.
            If Label4.Text = "Currency" And (iACTIVE = 1 Or pACTIVE = 1) Then
                ChkCurrency_Click(nosender, noargs)
            End If
            ' An entry beginning with '!' is a molecular-weight request and never reaches the
            ' arithmetic below.
            If VB.Left(Trim(fulldisplay), 1) = "!" Then
                MolecularWt_Click(nosender, noargs)
                Exit Sub
            End If
            ' Time entries are converted from hours, minutes and seconds to seconds; a set TIMlock
            ' stops the conversion, and TIMlock is cleared again at the end of the method.
            If BASEset.Text = "TIM" And TIMlock = 0 Then hmstosecs()
            ' Pending user-function text or an unlocked state sends the key to sumofsquares, and
            ' an equation in progress is finished by ENTER_Click instead; none of these reach the
            ' normal arithmetic.
            If myfunction <> "" Then sumofsquares() : Exit Sub

            If unlock = 1 Then sumofsquares() : Exit Sub
            If equation <> "" Then ENTER_Click(nosender, noargs) : Exit Sub

            ' An entry starting with ':' names a user function. If any of the first 25 characters
            ' of alphabet appears among the first 25 characters of the trimmed entry, it is
            ' treated as a letter expression: unlock is set and sumofsquares handles it. Only an
            ' entry with no such match runs runuserfunction.
            If VB.Left(Trim(fulldisplay), 1) = ":" Then
                If FunctionSender.Enabled = False Then Exit Sub
                For i = 1 To 25
                    For j = 1 To 25 'scan alphabet for coincidences to selection.
                        If Mid(alphabet, i, 1) = Mid(Trim(fulldisplay), j, 1) Then unlock = 1 : sumofsquares() : Exit Sub
                    Next j
                Next i
                runuserfunction(nosender, noargs)
                Exit Sub
            End If

            ' With X active inside an open user function, lockout2 moves from 1 to 2 before
            ' running it, so a later equals press no longer enters this branch.
            If xpresent = 1 And lockout2 = 1 Then 'detects when 'X' is active in an open UserFunction.
                lockout2 = 2
                runuserfunction(nosender, noargs)
                Exit Sub
            End If

            ' Regression modes never reach the arithmetic below; which of the two routines runs
            ' for each mode depends only on changeenter.
            If operation = "reg" And changeenter = 0 Then regression_Click(nosender, noargs) : Exit Sub
            If operation = "Mreg" And changeenter = 0 Then multipleregression_Click(nosender, noargs) : Exit Sub
            If operation = "reg" And changeenter = 1 Then regression2() : Exit Sub
            If operation = "Mreg" And changeenter = 1 Then regressionMultiple() : Exit Sub

            response = 0
            ' qualify returns 0 for a display it rejects. A rejected nonzero value is replaced by
            ' 'Re-enter.', and operationexecute and decimalcount are set as they are after an
            ' operator, before the key is abandoned.
            response = qualify(Display.Text)
            If response = 0 Then If Val(Display.Text) <> 0 Then Display.Text = "Re-enter." : operationexecute = 1 : decimalcount = 0
            If response = 0 Then Exit Sub

            ' check100 can set goeror to 2, which abandons the key in the same way.
            check100()
            If goeror = 2 Then operationexecute = 1 : decimalcount = 0 : Exit Sub
            ' fntrap and fntrapc keep the first operand so constant mode can restore it at the
            ' end. DT and answerc start as the first operand, so an operation that does not change
            ' it, such as ')', still yields a value.
            fntrap = firstnumber
            fntrapc = firstnumberc
            DT = firstnumber
            answerc = firstnumberc
            ' opec = 1 means an operator has been keyed and the display holds the second operand.
            ' While precent is nonzero the display is not re-read, and the value already in
            ' secondnumber or secondnumberc is used.
            If opec = 1 Then
                If precent = 0 Then
                    If Trim(Label4.Text) = "Real" Then
                        ' The display text is converted to decimal according to the active base:
                        ' octdec for bases 8 and 2, hexdec for 16. A polar 'magnitude \ angle'
                        ' entry is turned into rectangular form by POLtoREC first.
                        Select Case BASEset.Text
                            Case "oct" : secondnumber = octdec((Display.Text), 8)
                            Case "bin" : secondnumber = octdec((Display.Text), 2)
                            Case "hex" : secondnumber = hexdec((Display.Text), 16)
                            Case "dec", "TIM" : If pACTIVE = 0 Then secondnumber = Display.Text Else secondnumber = POLtoREC(Display.Text)
                        End Select
                    Else
                        ' Any conversion failure in Currency mode jumps to DollarCheck; the
                        ' handler is switched off again straight after the conversion.
                        On Error GoTo DollarCheck
                        Select Case BASEset.Text
                            Case "oct" : secondnumberc = octdec((Display.Text), 8)
                            Case "bin" : secondnumberc = octdec((Display.Text), 2)
                            Case "hex" : secondnumberc = hexdec((Display.Text), 16)
                            Case "dec", "TIM" : If pACTIVE = 0 Then secondnumberc = Display.Text Else secondnumberc = POLtoREC(Display.Text)
                        End Select
                        On Error GoTo 0
                    End If

                End If

                ' After a closing parenthesis or preprint, digitcount is parked in gg and zeroed
                ' so the tape-echo block is skipped. It is restored from gg just before the
                ' arithmetic, which still needs it.
                If closepare = 1 Or preprint = 1 Then gg = digitcount : digitcount = 0
                ' digitcount nonzero means digits were keyed for the second operand, so it is
                ' echoed to the tape with its operator and a trailing note built in memred.
                If digitcount <> 0 Then
                    ' With an interest rate set, the second operand is a period count and memred
                    ' shows the compound interest principle * (1 + rate/100)^n - principle. For
                    ' principle 1000, rate 5 and n = 2 this is 1000 * 1.1025 - 1000 = 102.5.
                    If rate_Renamed <> 0 Then
                        runner2 = Str(-principle + ((principle) * (((1 + (rate_Renamed / 100)) ^ (If(Trim(Label4.Text) = "Real", secondnumber, secondnumberc))))))
                        processnumber((runner2))
                        memred = " pds. (= " & money(stump) & ")"
                    End If
                    'COMPUTE INTEREST IF 'BALANCE' HAS BEEN KEYED IN THROUGH 'OPERATION'

                    If Trim(Label4.Text) = "Real" Then
                        ' processnumber formats a real operand and its result is read back from
                        ' stump. Complex and polar operands go into stump raw, since they are not
                        ' plain numbers.
                        If iACTIVE = 0 And pACTIVE = 0 Then processnumber((secondnumber)) Else stump = secondnumber
                    Else
                        If iACTIVE = 0 And pACTIVE = 0 Then processnumber((secondnumberc)) Else stump = secondnumberc
                    End If

                    runner2 = stump
                    ' precent 2 appends the formatted value after the percent sign, and precent 1
                    ' and 3 append only the sign. A memory recall overrides both with the memory
                    ' slot number.
                    If precent = 2 Then memred = "%    (= " & money(runner2) & ")"
                    If precent = 1 Or precent = 3 Then memred = "%"
                    If memread = 1 Then memred = "     (m" & Str(memset) & ")"

                    ' constantlabels receives pii once, and pii is then cleared so the label
                    ' applies to this entry only.
                    constantlabels(pii)
                    pii = 0
                    ' Median (getmean 5) and mode (getmean 6) entries are stored in both meendata
                    ' and meddata after checkmeancount runs. With super 0, tapeback is written
                    ' over the previous tape row.
                    If getmean = 5 And opp = 1 Then
                        meancount = meancount + 1
                        checkmeancount()
                        meendata(meancount) = Display.Text
                        meddata(meancount) = meendata(meancount)
                        medianmaker()
                        If super = 0 Then tapelist(rw - 1) = tapeback
                    End If


                    If getmean = 6 And opp = 1 Then
                        meancount = meancount + 1
                        checkmeancount()
                        meendata(meancount) = Display.Text
                        meddata(meancount) = meendata(meancount)
                        modemaker()
                        If super = 0 Then tapelist(rw - 1) = tapeback
                    End If

                    ' For getmean 1 to 4 (mean, variance, deviation, rms), firstnumber or
                    ' firstnumberc holds the running sum, so the mean is (sum + this entry) /
                    ' meancount once this entry is counted. With a sum of 6 and an entry of 4 as
                    ' the fourth value: (6 + 4) / 4 = 2.5.
                    If (getmean = 1 Or getmean = 2 Or getmean = 3 Or getmean = 4) And opp = 1 Then
                        If super = 0 Then tapelist(rw - 1) = tapeback
                        meancount = meancount + 1
                        checkmeancount()
                        If Label4.Text = "Currency" Then
                            meen = (CDbl(firstnumberc) + CDbl(Display.Text)) / meancount
                        Else
                            meen = (CDbl(firstnumber) + CDbl(Display.Text)) / meancount
                        End If

                        Call loadBAR(CDbl(Display.Text))
                        ' Squares accumulate in firstnumbersquared across entries, and rms =
                        ' sqrt(sum of squares / count). For 3 and 4 this is sqrt(25 / 2) ≈ 3.54.
                        firstnumbersquared = firstnumbersquared + CDbl(Display.Text) ^ 2
                        meensqrd = (firstnumbersquared / meancount) ^ (0.5)
                        If getmean = 1 Then processnumber((Str(meen))) : memred = "   (µ = " & money(stump) & ")"
                        If getmean = 4 Then processnumber((Str(meensqrd))) : memred = "   (rms = " & money(stump) & ")"

                    End If


                    '************STANDARD DEVIATION *********************************

                    If (getmean = 2 Or getmean = 3) And opp = 1 Then
                        Dim tapeitem As String
                        Dim leadchar As String
                        ' The current entry's squared deviation seeds the sum. The loop then reads
                        ' the earlier meancount - 1 values back from the tape rows above rw, not
                        ' from a stored array.
                        sumdeviations = ((meen - CDbl(Display.Text)) ^ 2)
                        For iii = rw - 1 To rw - meancount + 1 Step -1
                            tapeitem = tapelist(iii)
                            length = Len(tapeitem)
                            If Label4.Text = "Currency" Then
                                leadchar = VB.Left(tapeitem, 1)
                                ' Currency tape rows are stripped of leading non-digits, a '('
                                ' among them marks a negative amount, and thousands commas are
                                ' removed before Val.
                                Do While Not IsNumeric(leadchar) : tapeitem = VB.Right(tapelist(iii), length - 1) : length = length - 1 : leadchar = VB.Left(tapeitem, 1) : If leadchar = "(" Then changesign = True
                                Loop
                                tapeitem = replacechar(tapeitem, ",", "")
                                tapeitem = (Val(tapeitem))
                                If changesign = True Then tapeitem = ((-1) * tapeitem) : changesign = False
                            Else
                                ' In Real mode the first character of the row, the operator, is
                                ' dropped and the rest is trimmed before Val.
                                tapeitem = (Val(Trim(VB.Right(tapeitem, length - 1))))
                            End If
                            quad2 = tapeitem
                            sumdeviations = sumdeviations + ((Val(quad2) - meen) ^ 2)
                        Next iii
                        ' Population variance divides by n and sample variance by n - 1, which is
                        ' forced to 0 for a single value. For 2, 4, 6 the mean is 4 and the sum is
                        ' 4 + 0 + 4 = 8, so variance ≈ 2.667, sample variance = 4 and s = 2.
                        variance = sumdeviations / meancount
                        If meancount > 1 Then samplevariance = sumdeviations / (meancount - 1) Else samplevariance = 0
                        stddev = (variance) ^ (0.5)
                        samplestddev = (samplevariance) ^ (0.5)
                        ' processnumber is called twice. The sample figure goes to memred for the
                        ' result line, and the population figure goes to samplestats, which is
                        ' printed after the result.
                        If getmean = 2 Then processnumber((Str(samplevariance))) : memred = "  (s2 = " & stump & ")" : processnumber((Str(variance))) : samplestats = "   s2(pop.) = " & stump
                        If getmean = 3 Then processnumber((Str(samplestddev))) : memred = "  (s = " & money(stump) & ")" : processnumber((Str(stddev))) : samplestats = "   s(pop.) = " & money(stump)
                        '******************************STANDARD DEVIATION ABOVE **********************************************************
                    End If

                    ' Every operator except division is echoed as typed. In constant mode the
                    ' operator is shown with a 'K' prefix and then restored from operationhold.
                    If operation <> "/" Then
                        If konstanttrap = 1 Then operationhold = operation : operation = "K" & operation
                        Select Case BASEset.Text
                            Case "oct" : memred = " oct" & memred
                            Case "bin" : memred = " bin" & memred
                            Case "hex" : memred = " hex" & memred
                        End Select
                        ' Time operands go to the tape in hours:minutes:seconds through uncombtime
                        ' and hmstime. Currency add and subtract use money formatting unless the
                        ' entry is a percentage.
                        If BASEset.Text = "TIM" Then
                            uncombtime(Display.Text) : liste(operation & " " & hmstime & memred)
                        ElseIf Label4.Text = "Currency" Then
                            If Trim(operation) = "+" Or Trim(operation) = "-" Or Trim(operation) = "K+" Or Trim(operation) = "K-" Then
                                If precent = 2 Then
                                    liste(operation & "    " & Display.Text & memred)
                                Else
                                    liste(operation & " " & money(Display.Text) & memred)

                                End If
                            Else
                                liste(operation & "    " & Display.Text & memred)
                            End If
                        Else
                            If iACTIVE = 0 And pACTIVE = 0 Then
                                If super = 0 Then liste(operation & " " & Display.Text & memred)
                            ElseIf iACTIVE = 1 Then
                                Dim aa As String
                                Dim length As Short
                                Dim reala As String
                                aa = "0"
                                reala = "0"
                                Dim imag As Short
                                ' Complex entries are written as real, then 'i', then imaginary,
                                ' as the '0i' result built for roots of negatives shows. Text left
                                ' of 'i' is the real part and text right of it the imaginary part.
                                ' A leading 'i' gets '0' prepended and the split position shifted,
                                ' so 'i5' prints as 0 + i * (5).
                                imag = findpos2(Display.Text, "i")
                                If imag <> 0 Then
                                    Display.Text = Trim(Display.Text)
                                    If VB.Left(Display.Text, 1) = "i" Then Display.Text = "0" & Display.Text : imag = imag + 1
                                    length = Len(Display.Text)
                                    aa = VB.Left(Display.Text, imag - 1)
                                    reala = VB.Right(Display.Text, length - imag)
                                    If IsNumeric(aa) And IsNumeric(reala) Then If super = 0 Then liste(operation & " " & aa & " +  i * (" & reala & ")")
                                Else
                                    If super = 0 Then liste(operation & " " & Display.Text)
                                End If
                            Else

                                ' Polar entries contain '\' between magnitude and angle and are
                                ' tagged with a degree sign and 'polar'.
                                If findpos2(Display.Text, "\") Then
                                    If super = 0 Then liste(operation & " " & Display.Text & "°  polar")
                                Else
                                    If super = 0 Then
                                        liste(operation & " " & Display.Text)
                                    End If
                                End If
                            End If
                        End If
                        If konstanttrap = 1 Then operation = operationhold
                    Else
                        ' Division is echoed with the ÷ sign. Constant division is shown as K÷
                        ' with only base and time tags, without the complex or polar forms.
                        If konstanttrap = 0 Then
                            Select Case BASEset.Text
                                Case "oct" : memred = " oct" & memred
                                Case "bin" : memred = " bin" & memred
                                Case "hex" : memred = " hex" & memred
                            End Select
                            If BASEset.Text = "TIM" Then
                                uncombtime(Display.Text) : liste("÷  " & hmstime & memred)
                            ElseIf Label4.Text = "Currency" Then
                                liste("÷    " & Display.Text & memred)
                            Else
                                If iACTIVE = 0 And pACTIVE = 0 Then
                                    liste("÷ " & Display.Text & memred)
                                Else
                                    If iACTIVE = 1 Then
                                        Dim realb As String
                                        Dim imagary2 As String
                                        Dim length2 As Short
                                        Dim imag2 As Short
                                        imag2 = findpos2(Display.Text, "i")
                                        If imag2 <> 0 Then
                                            If VB.Left(Display.Text, 1) = "i" Then Display.Text = "0" & Display.Text : imag2 = imag2 + 1
                                            length2 = Len(Display.Text)
                                            imagary2 = VB.Left(Display.Text, imag2 - 1)
                                            realb = VB.Right(Display.Text, length2 - imag2)
                                            If IsNumeric(imagary2) And IsNumeric(realb) Then If super = 0 Then liste("÷ " & imagary2 & " +  i * (" & realb & ")")
                                        Else
                                            liste("÷ " & Display.Text)
                                        End If
                                    Else
                                        If findpos2(Display.Text, "\") Then
                                            liste("÷ " & Display.Text & "° polar")
                                        Else
                                            liste("÷ " & Display.Text)
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            Select Case BASEset.Text
                                Case "oct" : memred = " oct" & memred
                                Case "bin" : memred = " bin" & memred
                                Case "hex" : memred = " hex" & memred
                            End Select
                            If BASEset.Text = "TIM" Then
                                uncombtime(Display.Text) : liste("K÷  " & hmstime & memred)
                            Else
                                liste("K÷  " & Display.Text & memred)
                            End If
                        End If
                    End If
                End If

                ' Only these operators are computed here. 'i' is the interest operator, giving the
                ' balance principle * (1 + rate/100)^n, and ')' keeps the first operand.
                If operation = "+" Or operation = "-" Or operation = ")" Or operation = "*" Or operation = "/" Or operation = "^" Or operation = "i" Then

                    'finish entering equation after '=' sign is entered, negative constants brought up to second.
                    If closepare = 1 Or preprint = 1 Then digitcount = gg 'finish the equation and negative value or constant bought up to second 'number'.
                    ' digitcount has already been restored from gg when it was parked for a
                    ' parenthesis or preprint, so the arithmetic still runs in that case.
                    If digitcount > 0 Then
                        If Trim(Label4.Text) = "Real" Then
                            ' dtdt = 1 records that DT now holds a computed value, so the fallback
                            ' to the display text further down is skipped.
                            dtdt = 1
                            ' Complex and polar operands go to complexFUNCTION, with code 1 for
                            ' add, 2 subtract, 3 multiply and 4 divide.
                            If operation = "*" Then If (iACTIVE = 0 And pACTIVE = 0) Then DT = Str(firstnumber * secondnumber) Else DT = complexFUNCTION(firstnumber, secondnumber, (3))
                            If operation = "-" Then If (iACTIVE = 0 And pACTIVE = 0) Then DT = Str(firstnumber - secondnumber) Else DT = complexFUNCTION(firstnumber, secondnumber, (2))
                            If operation = "+" Then If (iACTIVE = 0 And pACTIVE = 0) Then DT = Str(CDbl(firstnumber) + CDbl(secondnumber)) Else DT = complexFUNCTION(firstnumber, secondnumber, (1))
                            If operation = "i" Then DT = Str((principle) * (((1 + (rate_Renamed / 100)) ^ (secondnumber))))
                            If operation = ")" Then DT = firstnumber
                            If operation = "^" Then
                                ' A negative base with a fractional exponent is accepted only when
                                ' the fraction is .5. The exponent is split at its decimal point
                                ' into a whole part and '.5', and the result base^whole *
                                ' |base|^0.5 becomes a pure imaginary number with complex mode
                                ' switched on. For (-4)^2.5 this is 16 * 2 = 32, giving DT '0i
                                ' 32'.
                                If CDbl(firstnumber) < 0 Then
                                    If Int(CDbl(secondnumber)) <> CDbl(secondnumber) Then
                                        Dim aa As Short
                                        Dim bb As Short
                                        aa = findpos2(secondnumber, ".")
                                        If aa = 0 Then secondnumber = secondnumber & ".0" : aa = findpos2(secondnumber, ".")
                                        bb = Len(Display.Text)
                                        Dim ac, ab As String
                                        ac = VB.Left(secondnumber, aa - 1)
                                        ab = VB.Right(secondnumber, bb - aa + 1)
                                        If ab = ".5" Then
                                            ac = (firstnumber ^ ac)
                                            ab = (Math.Abs(CDbl(firstnumber)) ^ ab)
                                            If ac = "" Then ac = "0"
                                            If ab = "" Then ab = "0"
                                            ab = Str(ac * ab)
                                            IMAGanswer = ab
                                            REALanswer = "0"
                                            inputsupport()
                                            DT = "0i" & ab : iACTIVE = 1 : iLOCK = 1
                                        Else
                                            ' Any other fraction is an error: it is logged, the
                                            ' display shows Error and eror latches.
                                            super = 0
                                            liste("Decimal part not '.5'.")
                                            Display.Text = "Error"
                                            eror = 1
                                            Exit Sub
                                        End If
                                        secondnumber = ad
                                    Else
                                        DT = Str((firstnumber) ^ (secondnumber))
                                    End If
                                Else
                                    DT = Str((firstnumber) ^ (secondnumber))
                                End If
                            End If

                            If operation = "/" Then
                                If (iACTIVE = 0 And pACTIVE = 0) Then
                                    ' A zero divisor is tolerated only while solving a quadratic,
                                    ' during numerical integration, or with divbyzero2 set.
                                    ' divbyzeroACTIVE is raised and the divisor is swapped for 1
                                    ' (with divbyzero2) or 1.0E-50; in the latter case a '|' is
                                    ' added to slashes. nonzero then puts the divisor back to "0".
                                    If secondnumber <> 0 Then
                                        DT = Str(firstnumber / secondnumber)
                                    ElseIf quad = "eqnquad" Or equation = "numintegration" Or divbyzero2 = 1 Then
                                        divbyzeroACTIVE = 1
                                        If divbyzero2 = 1 Then
                                            nonzero = 1 : secondnumber = "1"
                                        Else
                                            nonzero = 1 : secondnumber = "1.0E-50"
                                            DT = Str(firstnumber / secondnumber)
                                            slashes = slashes & "|"
                                        End If
                                    Else
                                        ' Outside those modes, division by zero is logged, the
                                        ' error box is hidden and eror latches.
                                        Display.Text = "Div. by 0." : super = 0 : liste("Division by zero.") : eror = 1 : ebox.Visible = "false" : Exit Sub
                                    End If
                                Else
                                    DT = complexFUNCTION(firstnumber, secondnumber, (4))
                                    If eror = 1 Then Exit Sub
                                End If
                                If nonzero = 1 Then nonzero = 0 : secondnumber = "0"
                            End If
                        Else
                            ' Currency arithmetic mirrors the real path on the c-suffixed
                            ' operands, sending conversion errors to DollarCheck. Here a negative
                            ' base with a nonzero fractional exponent is always an error rather
                            ' than an imaginary result.
                            dtdt = 1
                            On Error GoTo DollarCheck
                            If operation = "*" Then answerc = Str(firstnumberc * secondnumberc)
                            If operation = "-" Then answerc = Str(firstnumberc - secondnumberc)
                            If operation = "+" Then answerc = Str(CDbl(firstnumberc) + CDbl(secondnumberc))
                            If operation = "i" Then answerc = Str((principle) * (((1 + (rate_Renamed / 100)) ^ (secondnumberc))))
                            If operation = ")" Then answerc = firstnumberc
                            If operation = "^" Then
                                If CDbl(firstnumberc) < 0 Then
                                    If Int(CDbl(secondnumberc)) <> CDbl(secondnumberc) Then
                                        If CDbl(secondnumberc) <> 0 Then
                                            super = 0 : liste("Calculation Error.") : Display.Text = "Error" : eror = 1 : Exit Sub
                                        End If
                                    End If
                                End If
                                answerc = Str((firstnumberc) ^ (secondnumberc))
                            End If

                            If operation = "/" Then
                                If secondnumberc <> 0 Then
                                    answerc = Str(firstnumberc / secondnumberc)
                                ElseIf quad = "eqnquad" Or equation = "numintegration" Or divbyzero2 = 1 Then
                                    divbyzeroACTIVE = 1
                                    If divbyzero2 = 1 Then
                                        nonzero = 1 : secondnumberc = "1"
                                    Else
                                        nonzero = 1 : secondnumberc = "1.0E-50"
                                        answerc = Str(firstnumberc / secondnumberc)
                                        slashes = slashes & "|"
                                    End If
                                Else
                                    Display.Text = "Div. by 0." : super = 0 : liste("Division by zero.") : eror = 1 : ebox.Visible = "false" : Exit Sub
                                End If
                                If nonzero = 1 Then nonzero = 0 : secondnumberc = "0"
                            End If
                            ' DT takes the currency result so the shared formatting and display
                            ' code below can use it.
                            DT = answerc
                            On Error GoTo 0
                        End If

                        If eror <> 0 Then Exit Sub
                        If iACTIVE = 0 And pACTIVE = 0 Then
                            ' Plain real results above 1e+300 count as overflow; the string is
                            ' converted to a number for the comparison. goeror is set and
                            ' clear_Click resets the calculator.
                            If CDbl(DT) > "1e+300" Then goeror = 2 : liste("Overflow. Exit.") : clear_Click(nosender, noargs) : Exit Sub
                        End If
                    End If
                End If
                ' For complex results, savver is built from REALanswer and IMAGanswer, omitting
                ' the imaginary term when it is 0. Polar results are converted back with RECtoPOL.
                If iACTIVE = 1 Or pACTIVE = 1 Then
                    If iACTIVE = 1 Then
                        If IMAGanswer = 0 Then
                            savver = processnumber1(Trim(REALanswer))
                        Else
                            savver = processnumber1(Trim(REALanswer)) + " +  i * (" + processnumber1(Trim(IMAGanswer)) + ")"
                        End If
                    Else
                        savver = RECtoPOL(DT)
                    End If

                End If
                ' If no arithmetic ran (dtdt still 0) and DT is 0, the display text itself becomes
                ' the result. Otherwise the flag is cleared for the next press.
                If iACTIVE = 0 And pACTIVE = 0 Then If (DT = 0 And dtdt = 0) Then DT = Display.Text Else dtdt = 0

                If rate_Renamed = 0 Then
                    'display DT in fixed decimal or exponent form.
                    If BASEset.Text = "oct" Or BASEset.Text = "bin" Or BASEset.Text = "hex" Then
                        savver = DT
                    ElseIf BASEset.Text = "TIM" Then
                        uncombtime(DT)
                        savver = hmstime
                    Else
                        If iACTIVE = 0 And pACTIVE = 0 Then
                            ' Magnitudes of a million or more, and nonzero ones below 0.01, are
                            ' passed to formator for exponent form. Others are rounded to
                            ' Decimalplaces digits, so 12.3456 with 2 places becomes 12.35, while
                            ' 0.005 goes to formator.
                            If Math.Abs(CDbl(DT)) >= 1000000 Or Math.Abs(CDbl(DT)) > 0 And Math.Abs(CDbl(DT)) < 0.01 Then formator(DT) Else savver = Str(System.Math.Round(CDbl(DT), CInt(Decimalplaces.Text)))
                        Else
                            If pACTIVE = 1 Then
                                Dim j As Short
                                Dim length As Short
                                Dim angle, magnitude As String
                                ' The polar string is normalised to hold 'magnitude \ angle': a
                                ' leading '\' gets a 0 magnitude, a missing one gets ' \ 0', and a
                                ' trailing one a 0 angle. Both parts are then formatted, and an
                                ' angle of 0 is dropped from the text.
                                length = Len(savver)
                                j = findpos2(savver, "\")
                                If j = 1 Then savver = "0" & savver
                                If j = 0 Then savver = savver & " \ 0"
                                If j = length Then savver = savver & " 0"
                                length = Len(savver)
                                j = findpos2(savver, "\")
                                magnitude = Trim(VB.Left(savver, j - 1))
                                angle = Trim(VB.Right(savver, length - j))
                                magnitude = processnumber1(magnitude)
                                angle = processnumber1(angle)
                                If angle = 0 Then savver = magnitude Else savver = magnitude & " \ " & angle
                            End If
                        End If
                    End If
                Else
                    'DT is based on user input.

                    If BASEset.Text = "oct" Or BASEset.Text = "bin" Or BASEset.Text = "hex" Then
                        ' In interest mode the oct, bin, hex and time text comes from answerc
                        ' rather than DT.
                        savver = answerc
                    Else
                        If BASEset.Text = "TIM" Then
                            uncombtime((CDbl(answerc)))
                            savver = hmstime
                        Else
                            If iACTIVE = 0 And pACTIVE = 0 Then
                                savver = Str(System.Math.Round(CDbl(DT), CInt(Decimalplaces.Text)))
                            End If
                        End If

                    End If
                End If


                ' The display shows DT in the active base; oct, bin and hex show only its integer
                ' part.
                Select Case BASEset.Text
                    Case "oct" : Display.Text = decoct(Str(Int(CDbl(DT))), 8)
                    Case "bin" : Display.Text = decoct(Str(Int(CDbl(DT))), 2)
                    Case "hex" : Display.Text = dechex(Str(Int(CDbl(DT))), 16)
                    Case "dec"
                        If pACTIVE = 1 Then
                            Display.Text = "" : Display.Text = RECtoPOL(DT)
                        Else
                            Display.Text = DT
                        End If
                    Case "TIM" : uncombtime(DT) : Display.Text = hmstime
                End Select
                If (iACTIVE = 0 And pACTIVE = 0) Then
                    ' In interest mode the rounded savver replaces the display for plain real
                    ' values.
                    If rate_Renamed <> 0 Then Display.Text = savver
                End If

                ' With closepar set, the result line is not printed and the pending-operation
                ' fields are not reset.
                If closepar = 0 Then
                    liste("   -----------")
                    If (iACTIVE = 0 And pACTIVE = 0) Then
                        If precent = 3 Then
                            memred = " %"
                        Else
                            memred = ""
                        End If
                    End If
                    ' Interest results are labelled as a balance, and statistics results carry the
                    ' entry count instead of any earlier note.
                    If rate_Renamed <> 0 Then front = "=  " : memred = "  balance." Else If Label4.Text = "Currency" Then front = "= " Else front = "= "
                    If getmean = 1 Or getmean = 2 Or getmean = 3 Or getmean = 4 Or getmean = 5 Or getmean = 6 Then memred = "    (X = " & Str(meancount) & ")"

                    'display in given base.
                    Select Case BASEset.Text
                        Case "oct" : memred = " oct" & memred : savver = decoct(savver, 8)
                        Case "bin" : memred = " bin" & memred : savver = decoct(savver, 2)
                        Case "hex" : memred = " hex" & memred : savver = dechex(savver, 16)
                    End Select

                    ' Time results get a units label, and plain real ones pass through
                    ' fractionalanswerhandler before printing and display.
                    If BASEset.Text = "TIM" Then memred = "   (hr:mn:sc)" Else If iACTIVE = 0 And pACTIVE = 0 Then savver = fractionalanswerhandler(savver)
                    If Label4.Text = "Currency" Then
                        liste(front & money(Display.Text) & memred)
                    Else
                        If pACTIVE = 1 Then
                            If findpos2(savver, "\") <> 0 Then liste(front & savver & "°  polar") Else liste(front & savver)
                        Else
                            liste(front & savver & memred)
                        End If
                    End If
                    ' In statistics modes the display shows the statistic (mean, sample variance,
                    ' sample deviation or rms) rather than the arithmetic result.
                    If getmean = 1 Then Display.Text = Str(meen)
                    If getmean = 2 Then Display.Text = Str(samplevariance)
                    If getmean = 3 Then Display.Text = Str(samplestddev)
                    If getmean = 4 Then Display.Text = Str(meensqrd)
                    If BASEset.Text = "TIM" Then
                    Else
                        If iACTIVE = 0 And pACTIVE = 0 Then Display.Text = fractionalanswerhandler(Display.Text)
                    End If

                    memred = ""
                    front = ""

                    ' After the population line, meancount tape rows are scanned backward from rw
                    ' - 3. Values more than two standard deviations from the mean are collected in
                    ' quad3.
                    If getmean = 2 Or getmean = 3 Then
                        liste(samplestats)
                        quad3 = ""
                        quad2 = ""
                        For i = rw - 3 To rw - meancount - 2 Step -1
                            length = Len(tapelist(i))
                            quad2 = VB.Right(tapelist(i), length - 1)
                            If Val(quad2) > meen + stddev * 2 Or Val(quad2) < meen - stddev * 2 Then quad3 = quad3 & " " & Str(Val(quad2))
                        Next i
                    End If
                    liste("")

                    ' Without constant mode, every pending-operation field is cleared so the next
                    ' entry starts a new calculation.
                    If konstanttrap = 0 Then finished = 1 : opec = 0 : runningtotal = 0 : runtotal = 0 : operation = "" : digitcount = 0 : rate_Renamed = 0 : precent = 0 : openforinterest = 0 'reset commands on complete circuit.

                    firstnumbersquared = 0 'locks variance calc when interupted before entering 'M-' value.
                End If

                ' These counters and locks are cleared after a completed computation, even one
                ' that was not printed because closepar was set.
                decimalcount = 0 : meancount = 0 : lockout = 0 : closepare = 0 : blocker = 0
            End If
            closepar = 0
            preprint = 0
            ' Statistics accumulators are cleared after every equals press, so a new series starts
            ' from zero, and equalsign records that equals was the last key.
            sumdeviations = 0
            meancount = 0
            meen = 0
            equalsign = 1
            supp = 0
            If BASEset.Text = "dec" And (iACTIVE = 0 And pACTIVE = 0) Then expbox()

        End If

        ' Constant mode puts the saved first operand back and keeps operation, so pressing equals
        ' again reapplies the same operator and second operand.
        If konstanttrap = 1 Then firstnumber = fntrap : firstnumberc = fntrapc : operationexecute = 1 : closekonstant = 1
        TIMlock = 0 : hourrs = 0 : minuttes = 0 : secconds = 0 : pLOCK = 0 : iLOCK = 0

        ' The complex and polar flags survive only while the display still contains 'i' or '\'.
        If findpos2(Display.Text, "i") = 0 Then iACTIVE = 0
        If findpos2(Display.Text, "\") = 0 Then pACTIVE = 0
        ' Outside constant mode the operands and results return to "0".
        If konstanttrap = 0 Then firstnumber = "0" : firstnumberc = "0" : DT = "0" : answerc = "0"
        Exit Sub
' Reached from either On Error GoTo in Currency mode when an operand or result cannot be
' converted. The display shows 'Currency', percent and memory-recall state are dropped, and eror
' blocks this handler while it stays set.
DollarCheck:
        Display.Text = "Currency" : ebox.Visible = "false" : precent = 0 : memread = 0 : eror = 1
        Exit Sub
    End Sub
End Class
