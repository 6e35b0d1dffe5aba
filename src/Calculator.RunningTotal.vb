' Folds the number on the calculator display into a running total kept as text, using the pending
' operator code opp, and writes a matching line to the tape. The first call of a calculation
' stores the entry and sets runningtotal to 1. Later calls add, subtract, multiply or divide the
' entry into firstnumber, or into firstnumberc when the mode label reads "Currency". Entries in
' octal, binary or hex are turned into decimal for the arithmetic and turned back for display;
' complex ("i") and polar ("\") entries go through complexFUNCTION. When a statistics mode is
' active, the same pass also keeps running values for the mean, RMS, variance and standard
' deviation. Errors are reported through the shared eror and goeror flags, and any runtime error
' inside the currency arithmetic jumps to the justexit label.
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies one pending operation to the display entry and leaves the new total on the display.
    ''' On the way out it sets runningtotal to 1 so that the next call takes the accumulate path
    ''' instead of the store path.
    ''' </summary>
    Private Sub applyoperation()

        ' Position of the "i" separator in a complex entry. It is shifted by one whenever a
        ' leading "0" is prepended to the entry.
        Dim pparsub As Short
        Dim textlength As Short
        Dim firsthalf As String
        Dim secondhalf As String
        ' Holds one earlier tape row while the variance loop parses it into a number, so that row
        ' can be added to the deviations.
        Dim tapeentry As String
        Dim firstchar As String

        ' The whole body is skipped while eror is nonzero, so a reported division by zero turns
        ' every later call into a no-op until eror is reset. Only the focus change and Exit Sub
        ' still run.
        If eror = 0 Then   'occurs if no error detected

            ' A nonzero position from findpos2 counts as found, so any "i" switches on complex
            ' mode and any "\" switches on polar mode. Both flags also set their lock partner,
            ' which is cleared at the end of a successful pass.
            If (findpos2(Display.Text, "i") <> 0) Then iACTIVE = 1 : iLOCK = 1
            If (findpos2(Display.Text, "\") <> 0) Then pACTIVE = 1 : pLOCK = 1

            ' Currency arithmetic is not done on complex or polar entries, so the currency
            ' checkbox handler is invoked here as if the box had been clicked.
            If Label4.Text = "Currency" And (iACTIVE = 1 Or pACTIVE = 1) Then
                ChkCurrency_Click(nosender, noargs)
            End If

            unlock3 = 0

            fixdecimal()

            equation = ""
            response = 0
            ' response is cleared first so that a failed qualify call can never leave behind a
            ' value from an earlier pass.
            response = qualify(Display.Text)   'Display text passed to function to determine if it qualifies as a
            'valid number fro the specified Base.

            If response = 0 Then
                ' A rejected entry ends the call before any total or tape state is touched.
                ' operationexecute and decimalcount are reset so that entry can start again.
                Display.Text = "Re-enter."
                operationexecute = 1
                decimalcount = 0
                Exit Sub
            End If
            '
            'what if an input operation is performed after a critical goeror.
            check100()
            ' goeror = 2 is the critical state. The overflow check near the end of this method
            ' also sets this value, so after an overflow every later call exits here.
            If goeror = 2 Then
                operationexecute = 1 : decimalcount = 0
                Exit Sub
            End If


            If digitcount = 0 Then
                finished = 0
                digitcount = 1    'digitcount is used to limite the number of internal calc buffer digits
                'to about 16 or so. Too many digits causes the program to be 
                ' inaccurate and spew overflow messages.
                operationexecute = 0
                inputsupport()
            End If

            oppar = 0
            memred = ""

            ' Everything in this block prints or collects statistics. preprint and closepare are
            ' cleared at the end whether or not the block ran, so each one suppresses only a
            ' single pass.
            If preprint = 0 Then

                ' Memory labels and statistics apply only to plain decimal entries that do not
                ' close a parenthesis.
                If closepare = 0 And BASEset.Text = "dec" And iACTIVE = 0 And pACTIVE = 0 Then

                    If memread = 1 Then
                        If memorylabel(memset) = "" Then
                            ' Str puts a leading space before a non-negative number, so memory
                            ' slot 3 with no label gives "    (m 3)".
                            memred = "    (m" + Str(memset) + ")"
                        Else
                            memred = memorylabel(memset)
                        End If
                    End If

                    constantlabels(pii)  'added 2/21/2011
                    pii = 0


                    If BASEset.Text = "dec" And mean.Text <> "stat" Then 'stat is used to enter data points in groups

                        ' Every qualifying entry adds one to meancount and is stored under that
                        ' count in both meendata and meddata. The median and mode routines below
                        ' work from these arrays.
                        meancount = meancount + 1
                        checkmeancount()

                        meendata(meancount) = Display.Text        '20140409
                        meddata(meancount) = meendata(meancount)  '20140409

                    End If

                    ' getmean values 5 and 6 pass the stored data to medianmaker and modemaker.
                    ' Value 5 also sends the entry to loadBAR.
                    If getmean = 5 Then medianmaker() : loadBAR(CDbl(Display.Text))    '20140409
                    If getmean = 6 Then modemaker() '20140409

                    ' The mean is taken before this entry is added into the running total further
                    ' down, which is why the entry is added in here. For example, a total of 10
                    ' from entries 4 and 6, a new entry of 8 and meancount 3 give (10 + 8) / 3 =
                    ' 6.
                    If (getmean = 1 Or getmean = 2 Or getmean = 3 Or getmean = 4) And opp = 1 _
                    Then

                        If Label4.Text = "Currency" Then
                            meen = (CDbl(firstnumberc) + CDbl(Display.Text)) / meancount
                        Else
                            meen = (CDbl(firstnumber) + CDbl(Display.Text)) / meancount
                        End If
                        loadBAR(CDbl(Display.Text))      '20140409

                    Else

                        ' Outside statistics mode with addition, the mean is still taken from
                        ' firstnumber, even in currency mode.
                        meen = (CDbl(firstnumber) + CDbl(Display.Text)) / meancount

                    End If

                    ' Display.Text is converted implicitly before squaring. With entries 3 and 4
                    ' the sum of squares becomes 25, and the root mean square is (25 / 2) ^ 0.5,
                    ' about 3.536.
                    firstnumbersquared = firstnumbersquared + Display.Text ^ 2  'keep running sums of the 
                    'squares of meen

                    meensqrd = (firstnumbersquared / meancount) ^ 0.5           'calc root mean squared of meen

                    ' On a single-line If, the statements after the colon run only when the
                    ' condition holds. stump is read right after processnumber, so the label shows
                    ' the value that call leaves in it.
                    If getmean = 1 Then processnumber(Str(meen)) : memred = "   (µ = " & money(stump) & ")"          'calc meen
                    If getmean = 4 Then processnumber(Str(meensqrd)) : memred = "   (rms = " & money(stump) & ")"    'calc root mean squared

                End If

                If (getmean = 2 Or getmean = 3) And opp = 1 _
                Then ' statistics calc  variance, sample variance, standard deviation and sample std dev
                    ' The deviation of the current entry starts the sum. The loop then walks back
                    ' over the previous meancount - 1 tape rows, so all meancount values are
                    ' counted. For example, with meancount 3 the loop reads rows rw-1 and rw-2.
                    sumdeviations = ((meen - Display.Text) ^ 2)

                    For iii = rw - 1 To (rw - meancount + 1) Step -1
                        tapeentry = tapelist(iii)
                        length = Len(tapeentry)

                        If Label4.Text = "Currency" Then
                            firstchar = VB.Left(tapeentry, 1)
                            ' Leading characters are stripped one at a time from the original row
                            ' until a digit shows. For "+ 12" the loop gives " 12" and then "12".
                            ' A "(" met on the way marks the value as negative, and that "(" is
                            ' then stripped in turn.
                            While Not (IsNumeric(firstchar))
                                tapeentry = VB.Right(tapelist(iii), length - 1)
                                length = length - 1
                                firstchar = VB.Left(tapeentry, 1)
                                If firstchar = "(" Then changesign = True
                            End While
                            ' Thousands separators are removed before Val, because Val stops
                            ' reading at the first comma.
                            tapeentry = replacechar(tapeentry, ",", "")
                            tapeentry = Val(tapeentry)
                            ' changesign is reset here so that the next row starts out positive.
                            If changesign = True Then tapeentry = -1 * tapeentry : changesign = False
                        Else
                            ' Outside currency mode, only the one-character sign prefix is
                            ' dropped. For example, "+ 12.5" becomes 12.5.
                            tapeentry = Val(Trim(VB.Right(tapeentry, length - 1)))
                        End If

                        quad2 = tapeentry
                        sumdeviations = sumdeviations + ((Val(quad2) - meen) ^ 2) 'meen has already been calced
                    Next

                    ' For the values 2, 4 and 6 (mean 4) the deviations add up to 8. That gives a
                    ' population variance of 8 / 3, about 2.667, and a sample variance of 8 / 2 =
                    ' 4. With a single value the sample variance is set to 0 instead of dividing
                    ' by zero.
                    variance = sumdeviations / meancount
                    If meancount > 1 Then samplevariance = sumdeviations / (meancount - 1) Else samplevariance = 0
                    stddev = variance ^ 0.5
                    samplestddev = samplevariance ^ 0.5
                    samplestats = ""

                    If getmean = 2 Then
                        ' The sample figure is run through processnumber first and goes into
                        ' memred. The population figure goes through second and goes into
                        ' samplestats. Each one reads stump straight after its own call.
                        processnumber(Str(samplevariance)) : memred = "  (s2 = " + stump + ")"        'calc variance
                        processnumber(Str(variance)) : samplestats = "   s2(pop.) = " + stump        'calc variance
                    End If

                    If getmean = 3 Then
                        processnumber(Str(samplestddev)) : memred = "  (s = " & money(stump) & ")"  'calc std deviation
                        processnumber(Str(stddev)) : samplestats = "   s(pop.) = " & money(stump)    'calc std deviation
                    End If

                End If  'opp = 1 and getmean = 2-3


                ' This is the first entry of a calculation, so it is only printed here. The actual
                ' storing happens further down.
                If runningtotal = 0 Then 'runningtotal = 0 only if this number is first in operation. otherwise = 1.
                    'runningtotal complicates everything but it was needed to properly handle
                    ': continuing calculations after the " = " sign is pressed.
                    If getmean = 1 And opp = 1 Then
                        runner2 = Str(Display.Text / meancount)
                        processnumber(runner2) : memred = "    (µ = " & money(stump) & ")"         'calc meen
                    End If

                    ' Octal, binary and hex entries get a base tag in front of the tape
                    ' annotation. Decimal entries get none.
                    Select Case BASEset.Text
                        Case "oct"
                            memred = " oct" + memred
                        Case "bin"
                            memred = " bin" + memred
                        Case "hex"
                            memred = " hex" + memred
                    End Select

                    ' supp set to 1 suppresses the tape line for one pass, and super set to 1
                    ' suppresses each individual liste call.
                    If supp = 0 Then

                        If BASEset.Text = "TIM" Then
                            ' In time mode the entry is printed as the hmstime text produced by
                            ' uncombtime, not as the raw display value.
                            uncombtime(Display.Text)
                            If super = 0 Then liste("   " + hmstime)                       'change this option to
                            'active when in the base = hms set.
                        Else

                            If (iACTIVE = 0 And pACTIVE = 0) Then

                                If super = 0 Then liste("   " & money(Display.Text) & memred)

                            Else
                                ' A complex entry is split at the "i" into a real part and an
                                ' imaginary part. A bare "i5" first becomes "0i5". For "3i4" the
                                ' tape shows "3 +  i * (4)". Nothing is printed unless both halves
                                ' are numeric.
                                If iACTIVE = 1 Then
                                    Display.Text = Trim(Display.Text)
                                    pparsub = findpos2(Display.Text, "i")
                                    If VB.Left(Display.Text, 1) = "i" Then
                                        Display.Text = "0" + Display.Text
                                        pparsub = pparsub + 1
                                    End If
                                    If pparsub <> 0 Then
                                        textlength = Len(Display.Text)
                                        firsthalf = VB.Left(Display.Text, pparsub - 1)
                                        secondhalf = VB.Right(Display.Text, textlength - pparsub)
                                        If IsNumeric(firsthalf) = True And IsNumeric(secondhalf) = True Then
                                            If super = 0 Then liste("   " + firsthalf + " +  i * (" + secondhalf + ")")
                                        End If
                                    End If
                                Else
                                    If findpos2(Display.Text, "\") <> 0 Then
                                        If super = 0 Then liste("   " + Display.Text + "°  polar")
                                    Else
                                        If super = 0 Then liste("   " + Display.Text)
                                    End If
                                    ' A polar entry is printed in its polar form. Display.Text is
                                    ' then replaced by POLtoREC's result, and that replaced text
                                    ' is what the arithmetic below reads.
                                    Display.Text = POLtoREC(Display.Text)
                                End If
                            End If

                        End If


                    End If      'supp = 0

                Else  'runningtotal = 1

                    If (getmean = 1 Or getmean = 2 Or getmean = 3 Or getmean = 4 Or getmean = 5 Or getmean = 6) And opp = 1 _
                    Then
                        ' The previous tape row is overwritten with the bare value saved in
                        ' tapeback when that row was entered, which drops the statistics label it
                        ' carried. tapeback is cleared only when super is 0.
                        If super = 0 Then tapelist(rw - 1) = tapeback : tapeback = ""
                    End If

                    ' opp codes 1 to 4 map to the sign printed in front of the tape line. For
                    ' example, 3 gives "* ".
                    If opp = 1 Then oppsign = "+ "
                    If opp = 2 Then oppsign = "- "
                    If opp = 3 Then oppsign = "* "
                    If opp = 4 Then oppsign = "÷ "

                    Select Case BASEset.Text
                        Case "oct"
                            memred = " oct" + memred
                        Case "bin"
                            memred = " bin" + memred
                        Case "hex"
                            memred = " hex" + memred
                    End Select

                    If supp = 0 Then

                        If BASEset.Text = "TIM" Then
                            uncombtime(Display.Text)
                            If super = 0 Then liste(oppsign + hmstime)                       'change this option to
                            'active when in the base = hms set.
                        Else

                            If Label4.Text = "Currency" Then

                                ' In currency mode, sums and differences are printed in money
                                ' format. Products and quotients are printed as the raw display
                                ' text.
                                If Trim(oppsign) = "+" Or Trim(oppsign) = "-" Then
                                    If super = 0 Then liste(oppsign & money(Display.Text) & memred)
                                Else
                                    If super = 0 Then liste(oppsign + "   " + Display.Text + memred)
                                End If

                            Else
                                If iACTIVE = 0 And pACTIVE = 0 Then
                                    If super = 0 Then liste(oppsign + Display.Text + memred)
                                Else

                                    Display.Text = Trim(Display.Text)
                                    pparsub = findpos2(Display.Text, "i")

                                    ' A polar entry that starts with "\" gets a leading "0" so
                                    ' that it has a magnitude in front of the separator.
                                    If pACTIVE = 1 Then
                                        If VB.Left(Display.Text, 1) = "\" Then
                                            Display.Text = "0" + Display.Text
                                            pparsub = pparsub + 1
                                        End If
                                    End If

                                    If iACTIVE = 1 Or pACTIVE = 1 Then
                                        If iACTIVE = 1 Then
                                            If VB.Left(Display.Text, 1) = "i" Then
                                                Display.Text = "0" + Display.Text
                                                pparsub = pparsub + 1
                                            End If

                                            ' This split works the same way as on the first-entry
                                            ' path, with the operator sign printed in place of the
                                            ' three spaces.
                                            textlength = Len(Display.Text)
                                            firsthalf = VB.Left(Display.Text, pparsub - 1)
                                            secondhalf = VB.Right(Display.Text, textlength - pparsub)
                                            If IsNumeric(firsthalf) = True And IsNumeric(secondhalf) = True Then
                                                If super = 0 Then liste(oppsign + firsthalf + " +  i * (" + secondhalf + ")")
                                            End If
                                        Else
                                            If findpos2(Display.Text, "\") <> 0 Then
                                                If super = 0 Then liste(oppsign + Display.Text + "°  polar")
                                            Else
                                                If super = 0 Then liste(oppsign + Display.Text)
                                            End If
                                            Display.Text = POLtoREC(Display.Text)
                                        End If
                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

                ' The memory-recall flags and the suppression flag last for one pass only.
                supp = 0 : memread = 0 : memred = ""

                ' Saves this entry's bare tape text so that the next statistics entry can restore
                ' this row.
                If runningtotal = 0 Then tapeback = "   " & money(Display.Text) Else tapeback = "+ " & money(Display.Text)

            End If

            closepare = 0 : preprint = 0

            ' The first entry is converted to a decimal string and stored as the starting total.
            ' Str adds a leading space, so octal "17" is stored as " 15".
            If runningtotal = 0 Then 'runningtotal = 0 if this variable is the first number entered.

                If Trim(Label4.Text) = "Real" Then

                    Select Case BASEset.Text
                        Case "oct"
                            firstnumber = Str(octdec(Display.Text, 8))
                        Case "bin"
                            firstnumber = Str(octdec(Display.Text, 2))
                        Case "hex"
                            firstnumber = Str(hexdec(Display.Text, 16))
                        Case "dec", "TIM"
                            firstnumber = Display.Text
                    End Select

                Else

                    ' Any runtime error while converting a currency entry jumps to justexit. On
                    ' Error GoTo 0 restores normal error handling afterwards.
                    On Error GoTo justexit
                    Select Case BASEset.Text
                        Case "oct"
                            firstnumberc = Str(octdec(Display.Text, 8))
                        Case "bin"
                            firstnumberc = Str(octdec(Display.Text, 2))
                        Case "hex"
                            firstnumberc = Str(hexdec(Display.Text, 16))
                        Case "dec", "TIM"
                            firstnumberc = Display.Text
                    End Select
                    On Error GoTo 0

                End If


            Else

                If Trim(Label4.Text) = "Real" Then

                    ' Each later entry is combined with the total by opp, and the result is stored
                    ' back as text. For example, " 10" with entry "4" and opp 2 gives " 6".
                    ' Conversions between the stored text and numbers are implicit.
                    If opp = 1 Then

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumber = Str(CDbl(firstnumber) + CDbl(octdec(Display.Text, 8)))
                            Case "bin"
                                firstnumber = Str(CDbl(firstnumber) + CDbl(octdec(Display.Text, 2)))
                            Case "hex"
                                firstnumber = Str(CDbl(firstnumber) + CDbl(hexdec(Display.Text, 16)))
                            Case "dec", "TIM"
                                If iACTIVE = 0 And pACTIVE = 0 Then
                                    firstnumber = Str(CDbl(firstnumber) + CDbl(Display.Text))
                                Else
                                    ' Complex and polar entries are combined by complexFUNCTION,
                                    ' which returns the new total.
                                    firstnumber = complexFUNCTION(firstnumber, Display.Text, opp)
                                End If
                        End Select

                    End If

                    If opp = 2 Then

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumber = Str(firstnumber - octdec(Display.Text, 8))
                            Case "bin"
                                firstnumber = Str(firstnumber - octdec(Display.Text, 2))
                            Case "hex"
                                firstnumber = Str(firstnumber - hexdec(Display.Text, 16))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumber = complexFUNCTION(firstnumber, Display.Text, opp)
                                Else
                                    firstnumber = Str(firstnumber - Display.Text)
                                End If
                        End Select

                    End If

                    If opp = 3 Then

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumber = Str(firstnumber * octdec(Display.Text, 8))
                            Case "bin"
                                firstnumber = Str(firstnumber * octdec(Display.Text, 2))
                            Case "hex"
                                firstnumber = Str(firstnumber * hexdec(Display.Text, 16))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumber = complexFUNCTION(firstnumber, Display.Text, opp)
                                Else
                                    firstnumber = Str(firstnumber * Display.Text)
                                End If
                        End Select

                    End If

                    If opp = 4 Then

                        If iACTIVE = 0 And pACTIVE = 0 Then

                            ' A zero divisor inside the quadratic or numerical-integration
                            ' routines, or with divbyzero2 set, is swapped for 1 or for 1.0E-50 so
                            ' the routine can go on. On the 1.0E-50 branch everything after Else,
                            ' including the slashes mark, runs as one group.
                            If Display.Text = 0 Then

                                'Below is the error exit, OR where divby0 was canceled by finding zero, re-invoke the partialbal derivative subfx.
                                If quad = "eqnquad" Or equation = "numintegration" Or divbyzero2 = 1 Then
                                    divbyzeroACTIVE = 1
                                    If divbyzero2 = 1 Then nonzero = 1 : Display.Text = "1" Else nonzero = 1 : Display.Text = "1.0E-50" : slashes += "|"
                                Else
                                    ' In every other case, division by zero ends the calculation.
                                    ' eror is set, so later calls do nothing, and the string
                                    ' "false" converts to the Boolean False.
                                    Display.Text = "Div. by 0."
                                    super = 0
                                    liste("Division by zero.")
                                    eror = 1
                                    ebox.Visible = "false"
                                    Exit Sub
                                End If


                            End If
                        End If

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumber = Str(firstnumber / octdec(Display.Text, 8))
                            Case "bin"
                                firstnumber = Str(firstnumber / octdec(Display.Text, 2))
                            Case "hex"
                                firstnumber = Str(firstnumber / hexdec(Display.Text, 16))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumber = complexFUNCTION(firstnumber, Display.Text, opp)
                                    ' complexFUNCTION can set eror itself. In that case the method
                                    ' leaves before the total is shown.
                                    If eror = 1 Then Exit Sub
                                Else
                                    firstnumber = Str(firstnumber / Display.Text)
                                End If
                        End Select

                        ' Puts the zero back on the display after a swapped divisor, so the
                        ' display does not show the substitute value.
                        If nonzero = 1 Then nonzero = 0 : Display.Text = 0

                    End If

                Else

                    On Error GoTo justexit

                    If opp = 1 Then

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumberc = Str(CDbl(firstnumberc) + CDbl(octdec(Display.Text, 8)))
                            Case "bin"
                                firstnumberc = Str(CDbl(firstnumberc) + CDbl(octdec(Display.Text, 2)))
                            Case "hex"
                                firstnumberc = Str(CDbl(firstnumberc) + CDbl(hexdec(Display.Text, 16)))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumberc = complexFUNCTION(firstnumberc, Display.Text, opp)
                                Else
                                    firstnumberc = Str(CDbl(firstnumberc) + CDbl(Display.Text))
                                End If
                        End Select

                    End If

                    If opp = 2 Then

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumberc = Str(firstnumberc - octdec(Display.Text, 8))
                            Case "bin"
                                firstnumberc = Str(firstnumberc - octdec(Display.Text, 2))
                            Case "hex"
                                firstnumberc = Str(firstnumberc - hexdec(Display.Text, 16))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumberc = complexFUNCTION(firstnumberc, Display.Text, opp)
                                Else
                                    firstnumberc = Str(firstnumberc - Display.Text)
                                End If
                        End Select

                    End If

                    If opp = 3 Then

                        Select Case BASEset.Text
                            Case "oct"
                                firstnumberc = Str(firstnumberc * octdec(Display.Text, 8))
                            Case "bin"
                                firstnumberc = Str(firstnumberc * octdec(Display.Text, 2))
                            Case "hex"
                                firstnumberc = Str(firstnumberc * hexdec(Display.Text, 16))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumberc = complexFUNCTION(firstnumberc, Display.Text, opp)
                                Else
                                    firstnumberc = Str(firstnumberc * Display.Text)
                                End If
                        End Select

                    End If

                    If opp = 4 Then

                        If iACTIVE = 0 And pACTIVE = 0 Then

                            If Display.Text = 0 Then 'Below is the error exit, OR where divby0
                                'was canceled by finding zero, re-invoke the partialbal. derivative subfx.

                                If quad = "eqnquad" Or equation = "numintegration" Or divbyzero2 = 1 Then
                                    divbyzeroACTIVE = 1
                                    If divbyzero2 = 1 Then nonzero = 1 : Display.Text = "1" Else nonzero = 1 : Display.Text = "1.0E-50" : slashes += "|"
                                Else
                                    Display.Text = "Div. by 0."
                                    super = 0
                                    liste("Division by zero.")
                                    eror = 1
                                    ebox.Visible = "false"
                                    Exit Sub
                                End If


                            End If
                        End If

                        Select Case BASEset.Text
                            Case "oct"
                                ' In currency mode, octal, binary and hex divisors pass through
                                ' Int first, which drops any fraction.
                                firstnumberc = Str(firstnumberc / Int(octdec(Display.Text, 8)))
                            Case "bin"
                                firstnumberc = Str(firstnumberc / Int(octdec(Display.Text, 2)))
                            Case "hex"
                                firstnumberc = Str(firstnumberc / Int(hexdec(Display.Text, 16)))
                            Case "dec", "TIM"
                                If iACTIVE = 1 Or pACTIVE = 1 Then
                                    firstnumberc = complexFUNCTION(firstnumberc, Display.Text, opp)
                                    If eror = 1 Then Exit Sub
                                Else
                                    firstnumberc = Str(firstnumberc / Display.Text)
                                End If
                        End Select

                        If nonzero = 1 Then nonzero = 0 : Display.Text = 0

                    End If

                    On Error GoTo 0

                End If

            End If

            If iACTIVE = 0 And pACTIVE = 0 Then

                ' This check runs only for real entries. Crossing 1.0E+300 in either total sets
                ' the critical state that the check after check100 looks for, and then clears the
                ' calculator through its clear handler.
                If (firstnumber > 1.0E+300 Or firstnumberc > 1.0E+300) Then
                    goeror = 2
                    liste("Overflow. Exit")
                    clear_Click(nosender, noargs)
                    Exit Sub
                End If
            End If

            If Trim(Label4.Text) = "Real" Then

                ' The total is turned back into the current base for display. In decimal polar
                ' mode it is converted to polar form with RECtoPOL.
                Select Case BASEset.Text
                    Case "oct"
                        Display.Text = decoct(firstnumber, 8)
                    Case "bin"
                        Display.Text = decoct(firstnumber, 2)
                    Case "hex"
                        Display.Text = dechex(firstnumber, 16)
                    Case "dec"
                        If pACTIVE = 0 Then
                            Display.Text = firstnumber
                        Else
                            Display.Text = RECtoPOL(firstnumber)
                        End If
                    Case "TIM"
                        uncombtime(firstnumber)
                        ' storeseconds takes Display.Text as it stands after uncombtime has run,
                        ' just before hmstime replaces it.
                        storeseconds = Display.Text
                        Display.Text = hmstime
                End Select

            Else

                Select Case BASEset.Text
                    Case "oct"
                        Display.Text = decoct(firstnumberc, 8)
                    Case "bin"
                        Display.Text = decoct(firstnumberc, 2)
                    Case "hex"
                        Display.Text = dechex(firstnumberc, 16)
                    Case "dec"
                        If pACTIVE = 0 Then
                            Display.Text = firstnumberc
                        Else
                            Display.Text = RECtoPOL(firstnumberc)
                        End If
                    Case "TIM"
                        uncombtime(firstnumberc)
                        storeseconds = Display.Text
                        Display.Text = hmstime
                End Select

            End If

            If BASEset.Text = "TIM" Then
            Else
                ' Every base except time passes the result through fractionalanswerhandler. Time
                ' results keep their hmstime text unchanged.
                Display.Text = fractionalanswerhandler(Display.Text)
            End If

            ' Setting runningtotal to 1 sends the next call down the accumulate path and also
            ' selects the "+ " prefix for tapeback. runtotal counts how many operations have been
            ' applied.
            runningtotal = 1    'runningtotal = 1 to indicate that other operations in the current tape are to be carried out
            runtotal = runtotal + 1 : blocker = 1 : dcount = digitcount
            functionsupport()
            openforinterest = 1

            ' An opp value outside 1 to 4 leaves the stored operation symbol unchanged.
            Select Case opp
                Case 1
                    operation = "+"
                Case 2
                    operation = "-"
                Case 3
                    operation = "*"
                Case 4
                    operation = "/"
            End Select

            If BASEset.Text = "TIM" Then displayswitch = 1   'added this line 20140211
            ' The lock flags are cleared only on a pass that reaches this point. iACTIVE and
            ' pACTIVE themselves are not cleared here.
            TIMlock = 0 : iLOCK = 0 : pLOCK = 0


        End If

        ' Focus returns to the equals button even when eror blocked the pass. It does not happen
        ' on any of the early Exit Sub paths.
        equal.Focus()

        ' This exit keeps a normal pass from falling through into the error handler below.
        Exit Sub

' This point is reached only through the On Error jumps in the currency sections. It puts
' "Currency" on the display and hides ebox, leaving any partly updated total as it is.
justexit:
        Display.Text = "Currency"
        ebox.Visible = "false"

    End Sub

End Class
