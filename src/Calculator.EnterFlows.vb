Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The step handler of the entry flows that equationsender, equationsender2 and callenterstat
    ''' start: equation names the flow and quad its step. A flow runs round after round until the
    ''' tape is cleared or another menu is opened.
    ''' </summary>
    Private Sub ENTER_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ENTER.Click
        If eror <> 0 Then Exit Sub
        ' applyoperation and ythpower clear equation but leave ENTER visible.
        If equation = "" Then equal.Focus() : Exit Sub
        Select Case equation
            Case "quadratic", "cubic"
                enterpolynomial()
            Case "bessel"
                enterbessel()
            Case "line", "plane"
                enterline()
            Case "givenYfindX"
                entergivenY()
            Case "primenumber"
                enterprime()
            Case "IdealGasLaw"
                entergas()
            Case "dayofweek", "daysbetweendates"
                enterdate()
            Case "numintegration"
                enterarea()
            Case "stddevgroup"
                entergroup()
            Case "mortgage", "maxloan", "amortize", "futurevalue", "presentvalue", "interestsinglevalue", "periodsinglevalue", "annuityfuture", "annuitypayment", "apresvalue", "amaxwithdrawal", "interestannuity"
                enterfinance()
            Case "cashflow"
                entercashflow()
            Case "bondprice"
                enterbond()
            Case "depreciation"
                enterdepreciation()
        End Select
        equal.Focus()
    End Sub

    ''' <summary>
    ''' Reads the number in the display into stump for the tape. A bad entry shows "Re-enter.",
    ''' keeps the step and returns False.
    ''' </summary>
    Private Function acceptentry() As Boolean
        response = 1
        entrycheck()
        If response = 0 Or goeror = 2 Then Return False
        ' qualify also lets complex and polar text and some prompts through.
        If Not IsNumeric(Display.Text) Then reenter() : Return False
        processnumber(Display.Text)
        Return True
    End Function

    Private Sub reenter()
        Display.Text = "Re-enter." : operationexecute = 1 : decimalcount = 0
    End Sub

    Private Sub nextprompt(ByVal prompt As String, ByVal code As String)
        Display.Text = prompt : quad = code : operationexecute = 1 : decimalcount = 0 : digitcount = 0 : fulldisplay = ""
    End Sub

    ''' <summary>
    ''' The text of a complex value on the tape, as the complex keys print it.
    ''' </summary>
    Private Function complextext(ByVal re As Double, ByVal im As Double) As String
        Return processnumber1(Str(re)) & " +  i * (" & processnumber1(Str(im)) & ")"
    End Function

    ''' <summary>
    ''' One tape line: the prefix, the value as the tape rounds it (an amount in the money format),
    ''' then the label.
    ''' </summary>
    Private Sub valueline(ByVal prefix As String, ByVal value As Double, ByVal label As String, Optional ByVal amount As Boolean = True)
        processnumber(Str(value))
        If amount Then liste(prefix & money(stump) & label) Else liste(prefix & stump & label)
    End Sub

    ''' <summary>
    ''' The coefficients a, b, c (and d) of aX^2 + bX + c = 0 or aX^3 + bX^2 + cX + d = 0, then the
    ''' roots.
    ''' </summary>
    Private Sub enterpolynomial()
        If Not acceptentry() Then Exit Sub
        Select Case quad
            Case "a"
                If Val(Display.Text) = 0 Then reenter() : Exit Sub
                qda = Trim(Display.Text) : strqda = stump
            Case "b"
                qdb = Trim(Display.Text) : strqdb = stump
            Case "c"
                qdc = Trim(Display.Text) : strqdc = stump
            Case "d"
                qdd = Trim(Display.Text)
        End Select
        liste(quad & "= " & stump)
        If quad = "c" And equation = "quadratic" Then
            quadraticroots()
        ElseIf quad = "d" Then
            cubicroots()
        Else
            nextprompt("input " & Chr(Asc(quad) + 1), Chr(Asc(quad) + 1))
        End If
    End Sub

    ''' <summary>
    ''' Both roots of aX^2 + bX + c = 0, real or complex.
    ''' </summary>
    Private Sub quadraticroots()
        r = Val(qdb) ^ 2 - 4 * Val(qda) * Val(qdc)
        Dim twoa As Double = 2 * Val(qda)
        If r >= 0 Then
            XX1 = processnumber1(Str((-Val(qdb) + Math.Sqrt(r)) / twoa))
            XX2 = processnumber1(Str((-Val(qdb) - Math.Sqrt(r)) / twoa))
        Else
            XX1 = complextext(-Val(qdb) / twoa, Math.Sqrt(-r) / twoa)
            XX2 = complextext(-Val(qdb) / twoa, -Math.Sqrt(-r) / twoa)
        End If
        liste("------------") : liste("X1= " & XX1) : liste("X2= " & XX2) : liste("")
        equationselect = "parabola2"
        nextprompt("input a", "a")
    End Sub

    ''' <summary>
    ''' The real cube root, also of a negative number, where ^ (1 / 3) gives NaN.
    ''' </summary>
    Private Function cuberoot(ByVal u As Double) As Double
        Return Math.Sign(u) * Math.Abs(u) ^ (1 / 3)
    End Function

    ''' <summary>
    ''' The roots of aX^3 + bX^2 + cX + d = 0 by Cardano's formulas: one real root and a complex
    ''' pair, or three real roots.
    ''' </summary>
    Private Sub cubicroots()
        Dim b3 As Double = Val(qdb) / Val(qda), c3 As Double = Val(qdc) / Val(qda), d3 As Double = Val(qdd) / Val(qda)
        Dim shift As Double = -b3 / 3
        p = c3 - b3 ^ 2 / 3 : q = 2 * b3 ^ 3 / 27 - b3 * c3 / 3 + d3 : r = (q / 2) ^ 2 + (p / 3) ^ 3
        ' Rounding must not give a double root a tiny imaginary part.
        If Math.Abs(r) <= 0.000000000001 * ((q / 2) ^ 2 + Math.Abs(p / 3) ^ 3) Then r = 0
        If r > 0 Then
            cubeA = cuberoot(-q / 2 + Math.Sqrt(r)) : cubeB = cuberoot(-q / 2 - Math.Sqrt(r))
            X11 = cubeA + cubeB + shift
            XX1 = processnumber1(Str(X11))
            XX2 = complextext(-(cubeA + cubeB) / 2 + shift, (cubeA - cubeB) * Math.Sqrt(3) / 2)
            XX3 = complextext(-(cubeA + cubeB) / 2 + shift, -(cubeA - cubeB) * Math.Sqrt(3) / 2)
        ElseIf r = 0 Then
            cubeA = cuberoot(-q / 2) : X11 = 2 * cubeA + shift
            XX1 = processnumber1(Str(X11)) : XX2 = processnumber1(Str(-cubeA + shift)) : XX3 = XX2
        Else
            pp = Math.Acos(Math.Max(-1, Math.Min(1, (-q / 2) / Math.Sqrt(-(p / 3) ^ 3)))) : pp2 = 2 * Math.Sqrt(-p / 3)
            X11 = pp2 * Math.Cos(pp / 3) + shift
            XX1 = processnumber1(Str(X11))
            XX2 = processnumber1(Str(pp2 * Math.Cos((pp + 2 * Math.PI) / 3) + shift))
            XX3 = processnumber1(Str(pp2 * Math.Cos((pp + 4 * Math.PI) / 3) + shift))
        End If
        liste("------------") : liste("X1= " & XX1) : liste("X2= " & XX2) : liste("X3= " & XX3) : liste("")
        equationselect = "cubic2"
        nextprompt("input a", "a")
    End Sub

    ''' <summary>
    ''' The Bessel function of the first kind, J_n(x), by its power series.
    ''' </summary>
    Private Sub enterbessel()
        Select Case quad
            Case "n"
                ' The prompt's "(0)" is the default order.
                If Display.Text = "input n (0)" Then Display.Text = "0"
                If Not acceptentry() Then Exit Sub
                If Int(Val(Display.Text)) <> Val(Display.Text) Or Math.Abs(Val(Display.Text)) > 100 Then reenter() : Exit Sub
                qda = Trim(Display.Text) : liste("n= " & stump) : nextprompt("input x", "x")
            Case "x"
                If Not acceptentry() Then Exit Sub
                qdb = Trim(Display.Text) : liste("x= " & stump)
                Dim order As Integer = Math.Abs(CInt(Val(qda)))
                mantissa = Val(qdb) / 2
                nkfactoral = 1
                For factrl = 2 To order
                    nkfactoral = nkfactoral * factrl
                Next
                kfactoral = 1 : JJJ = 0
                For k As Integer = 0 To 200
                    If k > 0 Then kfactoral = kfactoral * k : nkfactoral = nkfactoral * (order + k)
                    rootmantissa = mantissa ^ (2 * k + order)
                    JJ = (-1) ^ k * rootmantissa / (kfactoral * nkfactoral)
                    JJJ = JJJ + JJ
                    If JJ = 0 Or (k >= 1 And Math.Abs(JJ) < 0.000000000000001 * Math.Abs(JJJ)) Then Exit For
                Next
                ' J of -n is (-1)^n times J of n.
                If Val(qda) < 0 And order Mod 2 = 1 Then JJJ = -JJJ
                liste("------------") : valueline("J" & Val(qda) & "= ", JJJ, "", False) : liste("")
                nextprompt("input n (0)", "n")
        End Select
    End Sub

    ''' <summary>
    ''' Line: Y = mX + b. Plane: Z = m1 X + m2 Y + b. Both then loop on new X values.
    ''' </summary>
    Private Sub enterline()
        If Not acceptentry() Then Exit Sub
        Dim value As Double = Val(Display.Text)
        Select Case equation & quad
            Case "linem"
                qda = Trim(Display.Text) : liste("m= " & stump) : nextprompt("Intercept", "b")
            Case "lineb"
                qdb = Trim(Display.Text) : liste("b= " & stump)
                equationselect = "line"
                nextprompt("input X", "x")
            Case "linex"
                liste("X= " & stump)
                valueline("Y= ", linevalue(Val(qda), Val(qdb), value), "", False) : liste("")
                nextprompt("input X", "x")
            Case "planem"
                qda = Trim(Display.Text) : liste("m1= " & stump) : nextprompt("Input slope 2", "m2")
            Case "planem2"
                qdb = Trim(Display.Text) : liste("m2= " & stump) : nextprompt("Intercept", "b")
            Case "planeb"
                qdc = Trim(Display.Text) : liste("b= " & stump) : nextprompt("input X", "x")
            Case "planex"
                qdd = Trim(Display.Text) : liste("X= " & stump) : nextprompt("input Y", "y")
            Case "planey"
                liste("Y= " & stump)
                valueline("Z= ", Val(qda) * Val(qdd) + Val(qdb) * value + Val(qdc), "", False) : liste("")
                nextprompt("input X", "x")
        End Select
    End Sub

    ''' <summary>
    ''' The user's formula at the field x, replayed through the keypad engine. False when the
    ''' engine overflowed, which clears the flow, or failed.
    ''' </summary>
    Private Function formulavalue(ByVal formula As String, ByRef fx As Double) As Boolean
        Dim flow As String = equation
        ' The "=" inside the formula must take the normal path, not come back here.
        equation = ""
        fx = calculateequation(formula)
        If Not ENTER.Visible Then liste("CALCULATOR OVERFLOW.") : Return False
        equation = flow
        Return eror = 0
    End Function

    ''' <summary>
    ''' Given Y, finds X with f(X) = Y by Newton's method with a numerical derivative.
    ''' </summary>
    Private Sub entergivenY()
        If Not acceptentry() Then Exit Sub
        y = Val(Display.Text)
        liste("Y= " & stump)
        slashes = ""
        Dim counter As Integer, fx, slope, dx As Double
        x = 0
        For counter = 1 To 100
            If Not formulavalue(equationstring, fx) Then Exit Sub
            eqnYdifference = fx - y
            If Math.Abs(eqnYdifference) <= 0.0000000001 * (1 + Math.Abs(y)) Then Exit For
            fixx = 0.000001 * (1 + Math.Abs(x)) : x = x + fixx
            If Not formulavalue(equationstring, fx) Then Exit Sub
            ydifference = fx - y : x = x - fixx
            slope = (ydifference - eqnYdifference) / fixx
            If slope = 0 Then
                ' Flat: move on; a flat default start is rejected.
                x = x + 1 : If counter = 1 Then RejectDefault = 1
            Else
                dx = eqnYdifference / slope
                If counter > 1 And Math.Abs(eqnYdifference) > Math.Abs(oldydifference) Then dx = dx / 2
                oldydifference = eqnYdifference : x = x - dx
                If Math.Abs(dx) <= 0.000000000001 * (1 + Math.Abs(x)) Then Exit For
            End If
        Next
        If Not formulavalue(equationstring, fx) Then Exit Sub
        handleend(x, fx, counter, 0)
        operationexecute = 1 : decimalcount = 0 : digitcount = 0
    End Sub

    ''' <summary>
    ''' Prime factors by trial division, as "= 2^3", "* 3^2", "* 5".
    ''' </summary>
    Private Sub enterprime()
        If Not acceptentry() Then Exit Sub
        Dim number As Double = Val(Display.Text)
        ' Whole numbers are exact in a Double up to 2^53.
        If number <> Int(number) Or number < 2 Or number > 2 ^ 53 Then reenter() : Exit Sub
        SDT = Trim(Display.Text)
        liste(CStr(CLng(number)))
        Dim rest As Double = number, divisor As Double = 2, power As Integer, sign As String = "= "
        Do While divisor * divisor <= rest
            power = 0
            Do While rest Mod divisor = 0
                rest = rest / divisor : power = power + 1
            Loop
            If power > 0 Then
                liste(sign & CLng(divisor) & If(power > 1, "^" & power, "")) : sign = "* "
            End If
            divisor = If(divisor = 2, 3, divisor + 2)
        Loop
        If sign = "= " Then
            liste("= " & CLng(number) & "  (prime)")
        ElseIf rest > 1 Then
            liste("* " & CLng(rest))
        End If
        liste("")
        nextprompt("Enter Number", "SDT")
    End Sub

    ''' <summary>
    ''' PV = nRT: P, V, n and T in turn; the one left at its prompt is solved for.
    ''' </summary>
    Private Sub entergas()
        Dim gaslabel As String = quad, unit As String = "", prompt As String = "", nextp As String = "", nextq As String = ""
        Dim kelvin As String = If(ainttog = "latmkelvin", "temp. (K)", "temp. (°C)")
        Select Case quad
            Case "P"
                prompt = "P (atm)" : unit = "atm" : nextp = "vol. (l)" : nextq = "V"
            Case "V"
                prompt = "vol. (l)" : unit = "l" : nextp = "moles" : nextq = "n"
            Case "n"
                prompt = "moles" : unit = "mol" : nextp = kelvin : nextq = "T"
            Case "T"
                prompt = kelvin : unit = If(ainttog = "latmkelvin", "K", "°C")
        End Select
        If Display.Text = prompt Then
            ' Only one quantity may be unknown.
            If qda <> "" Then reenter() : Exit Sub
            qda = quad : qde = unit : liste(gaslabel & "= ?")
        Else
            If Not acceptentry() Then Exit Sub
            Dim value As Double = Val(Display.Text)
            If value + If(quad = "T", Tcorrection, 0) <= 0 Then reenter() : Exit Sub
            Select Case quad
                Case "P" : p = value
                Case "V" : vol = value
                Case "n" : moles = value
                Case "T" : temp = value
            End Select
            liste(gaslabel & "= " & stump & " " & unit)
        End If
        If quad <> "T" Then nextprompt(nextp, nextq) : Exit Sub
        Dim kelvins As Double = temp + Tcorrection, answer As Double
        Select Case qda
            Case "P"
                p = moles * RR * kelvins / vol : answer = p
            Case "V"
                vol = moles * RR * kelvins / p : answer = vol
            Case "n"
                moles = p * vol / (RR * kelvins) : answer = moles
            Case "T"
                temp = p * vol / (moles * RR) - Tcorrection : answer = temp
        End Select
        liste("------------")
        If qda = "" Then
            liste("No unknown.")
        Else
            valueline(qda & "= ", answer, " " & qde, False)
        End If
        liste("")
        qda = "" : qde = "" : p = 0 : vol = 0 : moles = 0 : temp = 0
        nextprompt("P (atm)", "P")
    End Sub

    ''' <summary>
    ''' The date typed after "@" on a date prompt; the display shows only its last 13 characters.
    ''' A bad date is refused and the same prompt shown again.
    ''' </summary>
    Private Function acceptdate(ByVal prompt As String, ByRef t As String) As Boolean
        t = Trim(If(fulldisplay <> "", fulldisplay, Display.Text))
        If t.StartsWith("@") Then t = Mid(t, 2)
        ' The "=" key adds itself to a date typed as text.
        If t.EndsWith("=") Then t = Strings.Left(t, Len(t) - 1)
        t = Trim(t)
        If IsDate(t) Then Return True
        liste("Bad date. Precede with '@'.")
        nextprompt(prompt, quad)
        Return False
    End Function

    ''' <summary>
    ''' Day of week, date from a number of days, and days between two dates.
    ''' </summary>
    Private Sub enterdate()
        Dim t As String = ""
        Select Case equation & ainttog & quad
            Case "dayofweekDateSDT"
                If Not acceptdate("Enter Date", t) Then Exit Sub
                SDT = t
                liste("@" & t) : liste("= " & CDate(t).DayOfWeek.ToString()) : liste("")
                nextprompt("Enter Date", "SDT")
            Case "daysbetweendatesDateSDT"
                If Not acceptdate("Enter Date", t) Then Exit Sub
                SDT = t : liste("@" & t) : nextprompt("# of Days", "ndays")
            Case "daysbetweendatesDatendays"
                If Not acceptentry() Then Exit Sub
                Dim ndays As Double = Fix(Val(Display.Text)), later As Date
                Try
                    later = DateAdd("d", ndays, CDate(SDT))
                Catch ex As ArgumentException
                    reenter() : Exit Sub
                End Try
                liste("+ " & ndays & " days") : liste("------------")
                liste("= " & FormatDateTime(later, DateFormat.ShortDate) & "  " & later.DayOfWeek.ToString()) : liste("")
                nextprompt("Enter Date", "SDT")
            Case "daysbetweendatesDaysSDT"
                If Not acceptdate("First Date", t) Then Exit Sub
                SDT = t : liste("First Date: " & t) : nextprompt("Second Date", "EDT")
            Case "daysbetweendatesDaysEDT"
                If Not acceptdate("Second Date", t) Then Exit Sub
                EDT = t : liste("Second Date: " & t)
                Dim between As Long = DateDiff("d", CDate(SDT), CDate(EDT))
                liste("------------") : liste("= " & between & " days") : liste("")
                nextprompt("First Date", "SDT")
        End Select
    End Sub

    ''' <summary>
    ''' The area under the normal curve, a parabola or the user's curve between two limits, by
    ''' Simpson's rule.
    ''' </summary>
    Private Sub enterarea()
        If Not acceptentry() Then Exit Sub
        Dim value As Double = Val(Display.Text)
        Select Case ainttog & quad
            Case "normalcurveP"
                meen = value : liste("mean= " & stump) : nextprompt("Std. Deviation", "sd")
            Case "normalcurvesd"
                ' normalcurvevalue answers 1 for a zero deviation.
                If value <= 0 Then reenter() : Exit Sub
                stddev = value : liste("s= " & stump)
                equationselect = "normalcurve"
                nextprompt("X (lower limit)", "x1")
            Case "parabolaP"
                p = value : liste("a= " & stump) : nextprompt("input b", "sd")
            Case "parabolasd"
                sd = value : liste("b= " & stump) : nextprompt("input c", "c")
            Case "parabolac"
                c = value : liste("c= " & stump)
                equationselect = "parabola"
                nextprompt("X (lower limit)", "x1")
            Case Else
                If quad = "x1" Then Xlow = value : liste("X1= " & stump) : nextprompt("X (upper limit)", "x2") : Exit Sub
                liste("X2= " & stump)
                ' Each sample of the user's curve replays the formula through the keypad.
                Dim intervals As Integer = If(ainttog = "usercurve", 100, 1000)
                Dim sum, fk, previous As Double
                Xwidth = (value - Xlow) / intervals
                If ainttog = "usercurve" Then divbyzero2 = 1
                For k As Integer = 0 To intervals
                    Dim xk As Double = Xlow + k * Xwidth
                    Select Case ainttog
                        Case "parabola"
                            fk = parabolavalue(p, sd, c, xk)
                        Case "normalcurve"
                            fk = normalcurvevalue(meen, stddev, xk)
                        Case Else
                            x = xk
                            If Not formulavalue(usercurver, fk) Then divbyzero2 = 0 : Exit Sub
                            ' A division by zero in the formula takes the sample before.
                            If divbyzeroACTIVE = 1 Then fk = previous : divbyzeroACTIVE = 0 : slashes = slashes & "|"
                            previous = fk
                    End Select
                    sum = sum + fk * If(k = 0 Or k = intervals, 1, If(k Mod 2 = 1, 4, 2))
                Next
                divbyzero2 = 0 : ebox.Visible = False
                area = Xwidth / 3 * sum
                liste("------------") : valueline("Area= ", area, "", False)
                If slashes <> "" Then liste("Div/0= " & slashes) : slashes = ""
                liste("")
                nextprompt("X (lower limit)", "x1")
        End Select
    End Sub

    ''' <summary>
    ''' Grouped data: value and population pairs, each row with the statistic so far; "+" closes
    ''' the set.
    ''' </summary>
    Private Sub entergroup()
        If Not acceptentry() Then Exit Sub
        If quad = "p" Then v = Val(Display.Text) : nextprompt("population", "pop") : Exit Sub
        p = Val(Display.Text)
        If p <= 0 Then reenter() : Exit Sub
        meancount = meancount + 1 : checkmeancount() : meendata(meancount) = v : meddata(meancount) = p
        meencount = meencount + p : firstnumber = Str(Val(firstnumber) + v * p) : firstnumbersquared = firstnumbersquared + v ^ 2 * p
        ' plus_Click reads sumfxsqrd and nmusqrd when it closes the set.
        sumfxsqrd = firstnumbersquared
        meen = Val(firstnumber) / meencount : meensqrd = (firstnumbersquared / meencount) ^ 0.5
        meensqrd2 = meen ^ 2 : nmusqrd = meencount * meensqrd2
        Dim stat As Double
        Select Case ainttog
            Case "meangroup"
                stat = meen
            Case "rmsgroup"
                stat = meensqrd
            Case "variance", "stddev"
                stat = (sumfxsqrd - nmusqrd) / meencount
                If ainttog = "stddev" Then stat = Math.Sqrt(Math.Max(0, stat))
            Case Else
                stat = groupmedianmode()
        End Select
        processnumber(Str(stat))
        liste(v & "   " & p & "    " & stump)
        nextprompt("value", "p")
    End Sub

    ''' <summary>
    ''' The median or the mode of the grouped pairs, sorted by value in values(1, i) and
    ''' values(2, i). The mode is the value with the largest population, the smallest on a tie.
    ''' </summary>
    Private Function groupmedianmode() As Double
        Dim count As Integer = CInt(meancount), hold As Double
        For k As Integer = 1 To count
            values(1, k) = meendata(k) : values(2, k) = meddata(k)
        Next
        For pass As Integer = 1 To count - 1
            For k As Integer = 1 To count - pass
                If values(1, k) > values(1, k + 1) Then
                    hold = values(1, k) : values(1, k) = values(1, k + 1) : values(1, k + 1) = hold
                    hold = values(2, k) : values(2, k) = values(2, k + 1) : values(2, k + 1) = hold
                End If
            Next
        Next
        If ainttog = "modegroup" Then
            Dim best As Double = 0, bestvalue As Double, total As Double
            For k As Integer = 1 To count
                total = total + values(2, k)
                If k = count OrElse values(1, k + 1) <> values(1, k) Then
                    If total > best Then best = total : bestvalue = values(1, k)
                    total = 0
                End If
            Next
            Return bestvalue
        End If
        ' For an odd total N the middle position Int(N/2)+1; for an even one the mean of N/2 and N/2+1.
        Dim middle As Double = Int(meencount / 2) + 1
        If meencount / 2 = Int(meencount / 2) Then Return (groupvalueat(meencount / 2) + groupvalueat(middle)) / 2
        Return groupvalueat(middle)
    End Function

    Private Function groupvalueat(ByVal position As Double) As Double
        Dim cumulative As Double
        For k As Integer = 1 To CInt(meancount)
            cumulative = cumulative + values(2, k)
            If cumulative >= position Then Return values(1, k)
        Next
        Return values(1, CInt(meancount))
    End Function

    ''' <summary>
    ''' The prompts, quad codes, fields and tape labels of the three steps of each loan, single
    ''' value and annuity flow. Amount labels start with two spaces.
    ''' </summary>
    Private Sub financesteps(ByRef prompts() As String, ByRef codes() As String, ByRef fields() As String, ByRef labels() As String)
        Select Case equation & ainttog
            Case "mortgage", "amortize"
                prompts = {"inpt principal", "an. int. rate", "years"} : fields = {"prin", "intt", "nyears"} : labels = {"  principal", "% an. int. rate", " years"}
            Case "maxloan"
                prompts = {"max payment", "an. int. rate", "years"} : fields = {"rent", "intt", "nyears"} : labels = {"  max payment", "% an. int. rate", " years"}
            Case "futurevalue"
                prompts = {"Principal", "int. rate", "time periods"} : fields = {"P0", "interst", "nyears"} : labels = {"  principal", "% int. rate", " periods"}
            Case "presentvalue"
                prompts = {"target $$$", "int. rate", "time periods"} : fields = {"FV", "interst", "nyears"} : labels = {"  target", "% int. rate", " periods"}
            Case "interestsinglevaluesingle"
                prompts = {"init. principal", "end balance", "time periods"} : fields = {"P0", "FV", "nyears"} : labels = {"  principal", "  end balance", " periods"}
            Case "periodsinglevalue"
                prompts = {"init. principal", "end balance", "int. rate"} : fields = {"P0", "FV", "interst"} : labels = {"  principal", "  end balance", "% int. rate"}
            Case "annuityfuture"
                prompts = {"deposit", "int. rate", "periods"} : fields = {"rent", "interst", "nyears"} : labels = {"  deposit", "% int. rate", " periods"}
            Case "annuitypayment"
                prompts = {"Target Value", "int. rate", "periods"} : fields = {"FV", "interst", "nyears"} : labels = {"  target", "% int. rate", " periods"}
            Case "apresvalue"
                prompts = {"withdrawal", "int. rate", "periods"} : fields = {"WD", "interst", "nyears"} : labels = {"  withdrawal", "% int. rate", " periods"}
            Case "amaxwithdrawal"
                prompts = {"Principal", "int. rate", "periods"} : fields = {"P0", "interst", "nyears"} : labels = {"  principal", "% int. rate", " periods"}
            Case "interestannuityloaninterest"
                prompts = {"payment", "Loan Principal", "years"} : fields = {"rent", "prin", "nyears"} : labels = {"  payment", "  loan", " years"}
            Case "interestannuityloanperiod"
                prompts = {"payment", "Loan Principal", "an. int. rate"} : fields = {"rent", "prin", "intt"} : labels = {"  payment", "  loan", "% an. int. rate"}
            Case "interestannuitypresent"
                prompts = {"withdrawal", "present value", "periods"} : fields = {"WD", "P0", "nyears"} : labels = {"  withdrawal", "  present value", " periods"}
            Case "interestannuitypperiods"
                prompts = {"withdrawal", "present value", "int. rate"} : fields = {"WD", "P0", "interst"} : labels = {"  withdrawal", "  present value", "% int. rate"}
            Case "interestannuityfuture"
                prompts = {"deposit", "Target Value", "periods"} : fields = {"rent", "FV", "nyears"} : labels = {"  deposit", "  target", " periods"}
            Case "interestannuityfperiods"
                prompts = {"deposit", "Target Value", "int. rate"} : fields = {"rent", "FV", "interst"} : labels = {"  deposit", "  target", "% int. rate"}
        End Select
        codes = {"P", If(labels(1).StartsWith("%"), "r", "V"), If(labels(2).StartsWith("%"), "r", "n")}
    End Sub

    Private Function financefield(ByVal name As String) As Double
        Select Case name
            Case "prin" : Return prin
            Case "intt" : Return intt
            Case "nyears" : Return nyears
            Case "rent" : Return rent
            Case "P0" : Return P0
            Case "interst" : Return interst
            Case "FV" : Return FV
            Case Else : Return WD
        End Select
    End Function

    Private Sub setfinancefield(ByVal name As String, ByVal value As Double)
        Select Case name
            Case "prin" : prin = value
            Case "intt" : intt = value
            Case "nyears" : nyears = value
            Case "rent" : rent = value
            Case "P0" : P0 = value
            Case "interst" : interst = value
            Case "FV" : FV = value
            Case "WD" : WD = value
        End Select
    End Sub

    ''' <summary>
    ''' Loans, single values and annuities: three values, then the result; amortization then gives
    ''' the figures of each payment asked for.
    ''' </summary>
    Private Sub enterfinance()
        Dim prompts(), codes(), fields(), labels() As String
        financesteps(prompts, codes, fields, labels)
        Dim stepno As Integer = Array.IndexOf(codes, quad)
        If quad = "bound" Then stepno = 1
        If quad = "k" Then amortizestep() : Exit Sub
        If Not acceptentry() Then Exit Sub
        Dim value As Double = Val(Display.Text)
        Dim singlevalue As Boolean = equation = "futurevalue" Or equation = "presentvalue" Or equation.EndsWith("singlevalue")
        If labels(stepno).StartsWith("%") Then
            If value < 0 And Not singlevalue Or value <= -100 Then reenter() : Exit Sub
        ElseIf labels(stepno).StartsWith(" ") And Not labels(stepno).StartsWith("  ") Then
            If value <= 0 Then reenter() : Exit Sub
        ElseIf value <= 0 And (equation.EndsWith("singlevalue") Or equation = "interestannuity") Then
            reenter() : Exit Sub
        End If
        If quad = "bound" Then
            setfinancefield(fields(1), value)
            If boundbroken() Then Exit Sub
            ' The refused value leaves the tape.
            rw = rw - 1
            valueline("", value, labels(1)) : valueline("  ", financefield(fields(2)), labels(2), False)
            financeresult() : Exit Sub
        End If
        setfinancefield(fields(stepno), value)
        If stepno = 2 And equation = "periodsinglevalue" And value = 0 Then reenter() : Exit Sub
        If stepno = 2 And equation = "interestannuity" AndAlso boundbroken() Then Exit Sub
        Dim amount As Boolean = labels(stepno).StartsWith("  ")
        valueline(If(amount, "", "  "), value, labels(stepno), amount)
        If stepno < 2 Then nextprompt(prompts(stepno + 1), codes(stepno + 1)) : Exit Sub
        financeresult()
    End Sub

    ''' <summary>
    ''' Rates and periods are solved only where the amounts allow it; otherwise the bound is shown
    ''' as the prompt for a new second amount.
    ''' </summary>
    Private Function boundbroken() As Boolean
        Dim bound As Double, prefix As String = "val < $", broken As Boolean
        Select Case ainttog
            Case "loaninterest"
                bound = rent * nyears * 12 : broken = prin > bound : prefix = "loan<$"
            Case "loanperiod"
                bound = rent / (intt / 1200) : broken = intt > 0 And prin >= bound : prefix = "loan<$"
            Case "present"
                bound = WD * nyears : broken = P0 > bound
            Case "pperiods"
                bound = WD / (interst / 100) : broken = interst > 0 And P0 >= bound
            Case "future"
                bound = rent * nyears : broken = FV < bound : prefix = "val > $"
        End Select
        If Not broken Then Return False
        processnumber(Str(bound))
        nextprompt(prefix & stump, "bound")
        Return True
    End Function

    ''' <summary>
    ''' The periodic rate at which an annuity of the payment over the periods has the value given:
    ''' bisection, as its present value falls and its future value rises with the rate.
    ''' </summary>
    Private Function solverate(ByVal future As Boolean, ByVal payment As Double, ByVal target As Double, ByVal periods As Double) As Double
        ' At a rate of 0 the annuity is worth the sum of its payments: at the bound itself the rate is 0.
        Dim sign As Integer = Math.Sign(payment * periods - target)
        If sign = 0 Or (future And sign > 0) Or (Not future And sign < 0) Then Return 0
        Return bisect(Function(rate) annuitygap(future, rate, payment, target, periods), 0.0000000001, 1, 1000000, sign)
    End Function

    ''' <summary>
    ''' The root of f above lo, where f has the given sign: the upper end doubles from hi up to the
    ''' limit until f changes sign there, then the bracket is halved. NaN when f never changes sign.
    ''' </summary>
    Private Function bisect(ByVal f As Func(Of Double, Double), ByVal lo As Double, ByVal hi As Double, ByVal limit As Double, ByVal sign As Integer) As Double
        Do While Math.Sign(f(hi)) = sign And hi < limit
            hi = hi * 2
        Loop
        If Math.Sign(f(hi)) = sign Then Return Double.NaN
        For k As Integer = 1 To 200
            Dim middle As Double = (lo + hi) / 2
            If Math.Sign(f(middle)) = sign Then lo = middle Else hi = middle
            If hi - lo < 0.000000000000001 Then Exit For
        Next
        Return (lo + hi) / 2
    End Function

    Private Function annuitygap(ByVal future As Boolean, ByVal rate As Double, ByVal payment As Double, ByVal target As Double, ByVal periods As Double) As Double
        If future Then Return payment * ((1 + rate) ^ periods - 1) / rate - target
        Return payment * (1 - (1 + rate) ^ -periods) / rate - target
    End Function

    ''' <summary>
    ''' The result block of a loan, single value or annuity, then the next round.
    ''' </summary>
    Private Sub financeresult()
        Dim i As Double = intt / 1200, months As Double = nyears * 12, rate As Double = interst / 100
        liste("   -----------")
        Select Case equation & ainttog
            Case "mortgage", "amortize"
                rent = If(i = 0, prin / months, prin * i / (1 - (1 + i) ^ -months)) : totalinterest = rent * months - prin
                valueline("= ", rent, "  payment/mo.") : valueline("  ", totalinterest, "  total int.")
            Case "maxloan"
                maxloan2 = If(i = 0, rent * months, rent * (1 - (1 + i) ^ -months) / i) : totalinterest = rent * months - maxloan2
                valueline("= ", maxloan2, "  max. loan") : maxloan3 = stump : valueline("  ", totalinterest, "  total int.")
            Case "futurevalue"
                FV = P0 * (1 + rate) ^ nyears : intgained = FV - P0
                valueline("= ", FV, "  balance.") : valueline("  ", intgained, "  interest") : intgained2 = stump
            Case "presentvalue"
                P0 = FV / (1 + rate) ^ nyears : intgained = FV - P0
                valueline("= ", P0, "  present value") : valueline("  ", intgained, "  interest")
            Case "interestsinglevaluesingle"
                interst = 100 * ((FV / P0) ^ (1 / nyears) - 1)
                valueline("= ", interst, "%  int. rate/pd.", False)
            Case "periodsinglevalue"
                nyears = Math.Log(FV / P0) / Math.Log(1 + rate)
                valueline("= ", nyears, "  periods", False)
            Case "annuityfuture", "annuitypayment"
                tablefactor = If(rate = 0, nyears, ((1 + rate) ^ nyears - 1) / rate)
                If equation = "annuityfuture" Then FV = rent * tablefactor Else rent = FV / tablefactor
                intgained = FV - rent * nyears
                If equation = "annuityfuture" Then valueline("= ", FV, "  future value") Else valueline("= ", rent, "  deposit/pd.")
                valueline("  ", intgained, "  interest")
            Case "apresvalue", "amaxwithdrawal"
                tablefactor = If(rate = 0, nyears, (1 - (1 + rate) ^ -nyears) / rate)
                If equation = "apresvalue" Then P0 = WD * tablefactor Else WD = P0 / tablefactor
                intgained = WD * nyears - P0
                If equation = "apresvalue" Then valueline("= ", P0, "  present value") Else valueline("= ", WD, "  withdrawal/pd.")
                valueline("  ", intgained, "  interest")
            Case "interestannuityloaninterest"
                intt = 1200 * solverate(False, rent, prin, months) : totalinterest = rent * months - prin
                valueline("= ", intt, "%  an. int. rate", False) : valueline("  ", totalinterest, "  total int.")
            Case "interestannuityloanperiod"
                months = If(i = 0, prin / rent, -Math.Log(1 - prin * i / rent) / Math.Log(1 + i))
                nyears = months / 12 : totalinterest = rent * months - prin
                valueline("= ", nyears, "  years", False) : valueline("  ", months, "  payments", False) : valueline("  ", totalinterest, "  total int.")
            Case "interestannuitypresent", "interestannuityfuture"
                interst = 100 * solverate(ainttog = "future", If(ainttog = "future", rent, WD), If(ainttog = "future", FV, P0), nyears)
                valueline("= ", interst, "%  int. rate/pd.", False)
            Case "interestannuitypperiods"
                nyears = If(rate = 0, P0 / WD, -Math.Log(1 - P0 * rate / WD) / Math.Log(1 + rate))
                valueline("= ", nyears, "  periods", False)
            Case "interestannuityfperiods"
                nyears = If(rate = 0, FV / rent, Math.Log(1 + FV * rate / rent) / Math.Log(1 + rate))
                valueline("= ", nyears, "  periods", False)
        End Select
        liste("")
        If equation = "amortize" Then principal2 = prin : nextprompt("payment #", "k") : Exit Sub
        Dim prompts(), codes(), fields(), labels() As String
        financesteps(prompts, codes, fields, labels)
        nextprompt(prompts(0), "P")
    End Sub

    ''' <summary>
    ''' The interest, principal and balance of one payment of the loan, and the interest so far.
    ''' </summary>
    Private Sub amortizestep()
        If Not acceptentry() Then Exit Sub
        Dim i As Double = intt / 1200, months As Double = nyears * 12, value As Double = Val(Display.Text), paid As Double
        If value <> Int(value) Or value < 1 Or value > months Or value > 32767 Then reenter() : Exit Sub
        pn = value : principal2 = prin : totalinterest = 0
        For ii = 1 To pn
            intgained = principal2 * i : paid = rent - intgained
            principal2 = principal2 - paid : totalinterest = totalinterest + intgained
        Next
        If pn = months Then principal2 = 0
        liste("pmt # " & pn)
        valueline("  ", intgained, "  interest") : valueline("  ", paid, "  principal")
        valueline("  ", principal2, "  balance") : valueline("  ", totalinterest, "  int. to date")
        liste("")
        nextprompt("payment #", "k")
    End Sub

    ''' <summary>
    ''' A prompt with its default in parentheses takes the default when ENTER finds it untouched.
    ''' </summary>
    Private Sub usedefault(ByVal prompt As String, ByVal value As String)
        If Display.Text = prompt Then Display.Text = value
    End Sub

    ''' <summary>
    ''' The net present value of the cash flows at a periodic rate, CF0 at period 0.
    ''' </summary>
    Private Function cashflowNPV(ByVal rate As Double) As Double
        NPV = CF0
        Return Val(calcNPV(Jvalue, rate))
    End Function

    ''' <summary>
    ''' Net present value and IRR: the initial entry, cash flows with their repeats, then after "+"
    ''' the NPV at each discount rate entered; ENTER on "Discount(%)" ends the round.
    ''' </summary>
    Private Sub entercashflow()
        Select Case quad
            Case "CF0"
                If Not acceptentry() Then Exit Sub
                CF0 = Trim(Display.Text)
                ' The blank row holds the place of the IRR line.
                liste("CF0  " & money(stump)) : liste(" ") : liste("")
                nudge = 1
                nextprompt("Cash Flow", "CFj")
            Case "CFj"
                If Not acceptentry() Then Exit Sub
                Jvalue = Jvalue + 1
                If Jvalue > UBound(Xinput) Then
                    Do While checkexpected < Jvalue
                        checkexpected = checkexpected * 2
                    Loop
                    ReDim Preserve Xinput(checkexpected) : ReDim Preserve Yinput(checkexpected)
                End If
                Xinput(Jvalue) = Trim(Display.Text) : Yinput(Jvalue) = ""
                nextprompt("Repeats (1)", "Nj")
            Case "Nj"
                usedefault("Repeats (1)", "1")
                If Not acceptentry() Then Exit Sub
                Dim value As Double = Val(Display.Text)
                If value <> Int(value) Or value < 1 Or Sj + value > 32767 Then reenter() : Exit Sub
                Yinput(Jvalue) = value : Sj = Sj + value
                ' The IRR line and the blank are written again below the new flow.
                If nudge = 1 Then rw = rw - 2
                processnumber(Xinput(Jvalue))
                liste("CF" & Jvalue & "  " & money(stump) & " x" & Yinput(Jvalue))
                ' IRR: the rate where the NPV is 0.
                Dim sign As Integer = Math.Sign(cashflowNPV(-0.99)), irr As Double = Double.NaN
                If sign <> 0 Then irr = bisect(AddressOf cashflowNPV, -0.99, 1, 1000, sign)
                If Double.IsNaN(irr) Then liste("IRR = none") Else valueline("IRR = ", irr * 100, "%", False)
                liste("") : nudge = 1
                nextprompt("Cash Flow", "CFj")
            Case "discount"
                If Display.Text = "Discount(%)" Then
                    liste("")
                    Jvalue = 0 : Sj = 0 : NPV = "0" : CF0 = "" : Rediscount = 0 : lockout4 = 0 : nudge = 0 : listed = 0
                    nextprompt("Init. Cash Flow", "CF0")
                    Exit Sub
                End If
                If Not acceptentry() Then Exit Sub
                If Val(Display.Text) <= -100 Then reenter() : Exit Sub
                discountrate = Trim(Display.Text)
                ' A cash flow whose repeats were never entered is left out.
                If Jvalue > 0 AndAlso Yinput(Jvalue) = "" Then Jvalue = Jvalue - 1
                remzero()
                Dim shown As String = runnervalue
                processnumber(Str(cashflowNPV(Val(discountrate) / 100)))
                liste(Strings.Left(shown & "%" & Space(14), 14) & money(stump))
                nextprompt("Discount(%)", "discount")
        End Select
    End Sub

    ''' <summary>
    ''' The price, accrued interest and durations of a bond from its settlement and redemption
    ''' dates, coupon, yield, redemption value, coupons a year and day count.
    ''' </summary>
    Private Sub enterbond()
        Dim t As String = ""
        Select Case quad
            Case "SDT"
                If Not acceptdate("Sttlmnt Date", t) Then Exit Sub
                SDT = t : liste("  settle  " & FormatDateTime(CDate(t), DateFormat.ShortDate))
                nextprompt("Redmptn Date", "RDT")
                Exit Sub
            Case "RDT"
                If Not acceptdate("Redmptn Date", t) Then Exit Sub
                If CDate(t) <= CDate(SDT) Then liste("Redemption must follow settlement.") : nextprompt("Redmptn Date", "RDT") : Exit Sub
                RDT = t : liste("  redemp. " & FormatDateTime(CDate(t), DateFormat.ShortDate))
                nextprompt("Coupon Rate", "coupon")
                Exit Sub
            Case "RV"
                usedefault("red.val.(100)", "100")
            Case "CPY"
                usedefault("Cpns/Yr(2)", "2")
            Case "DC"
                usedefault("DC 360/(365)", "365")
        End Select
        If Not acceptentry() Then Exit Sub
        Dim value As Double = Val(Display.Text)
        remzero()
        Select Case quad
            Case "coupon"
                If value < 0 Then reenter() : Exit Sub
                Coupon = runnervalue : liste("  " & runnervalue & "% coupon") : nextprompt("Yield", "yield")
            Case "yield"
                If value < 0 Then reenter() : Exit Sub
                YLD = runnervalue : liste("  " & runnervalue & "% yield") : nextprompt("red.val.(100)", "RV")
            Case "RV"
                If value <= 0 Then reenter() : Exit Sub
                RV = runnervalue : liste("  " & runnervalue & " red. value") : nextprompt("Cpns/Yr(2)", "CPY")
            Case "CPY"
                If Array.IndexOf(New Double() {1, 2, 3, 4, 6, 12}, value) < 0 Then reenter() : Exit Sub
                CPY = value : liste("  " & CPY & " cpns/yr") : nextprompt("DC 360/(365)", "DC")
            Case "DC"
                If value <> 360 And value <> 365 Then reenter() : Exit Sub
                DC = value : liste("  DC " & DC)
                bondresult()
                nextprompt("Sttlmnt Date", "SDT")
        End Select
    End Sub

    Private Sub bondresult()
        Dim m As Integer = 12 / Val(CPY), k As Integer = 1
        ' The coupon dates run back from redemption; settlement falls after the k-th from the end.
        Do While DateAdd("m", -k * m, CDate(RDT)) > CDate(SDT)
            k = k + 1
        Loop
        BackCouponDate = DateAdd("m", -k * m, CDate(RDT)) : ForCouponDate = DateAdd("m", -(k - 1) * m, CDate(RDT))
        NNN = k : sumMONTHS = k * m
        If DC = "360" Then
            AAA = Days360(CDate(BackCouponDate), CDate(SDT)) : CouponDays = 360 / Val(CPY) : DSC = CouponDays - AAA
        Else
            AAA = DateDiff("d", CDate(BackCouponDate), CDate(SDT)) : CouponDays = DateDiff("d", CDate(BackCouponDate), CDate(ForCouponDate))
            DSC = DateDiff("d", CDate(SDT), CDate(ForCouponDate))
        End If
        Dim rate As Double = Val(YLD) / 100 / Val(CPY), cpn As Double = Val(Coupon) / Val(CPY), w As Double = DSC / CouponDays
        Dim total, weighted, periods As Double
        For coupons As Integer = 1 To NNN
            periods = coupons - 1 + w
            total = total + cpn / (1 + rate) ^ periods : weighted = weighted + cpn / (1 + rate) ^ periods * periods
        Next
        periods = NNN - 1 + w
        Dim redemption As Double = Val(RV) / (1 + rate) ^ periods
        weighted = weighted + redemption * periods
        DVtot = total : RVV = redemption : DUR = weighted
        AI = cpn * AAA / CouponDays
        Price = total + redemption - AI
        Duration = weighted / (total + redemption) / Val(CPY) : ModDur = Duration / (1 + rate)
        FullYears = DateDiff("m", CDate(SDT), CDate(RDT)) \ 12
        liste("   -----------")
        valueline("= ", Price, "  price") : valueline("  ", AI, "  accr. int.") : valueline("  ", total + redemption, "  full price")
        valueline("  ", Duration, "  duration", False) : valueline("  ", ModDur, "  mod. dur.", False)
        liste("")
    End Sub

    ''' <summary>
    ''' Depreciation of an asset: cost, salvage, life (and the declining-balance factor), then the
    ''' figures of each year asked for.
    ''' </summary>
    Private Sub enterdepreciation()
        usedefault("Salvage (0)", "0")
        usedefault("Factor (2)", "2")
        If Not acceptentry() Then Exit Sub
        Dim value As Double = Val(Display.Text)
        Select Case quad
            Case "cost"
                If value <= 0 Then reenter() : Exit Sub
                Cost = value : liste(money(stump) & "  cost") : nextprompt("Salvage (0)", "salvage")
            Case "salvage"
                If value < 0 Or value >= Val(Cost) Then reenter() : Exit Sub
                Salvage = value : liste(money(stump) & "  salvage") : nextprompt("Life (Years)", "life")
            Case "life"
                If value <> Int(value) Or value < 1 Then reenter() : Exit Sub
                Years = value : liste("  " & Years & " yrs life")
                If ainttog = "decliningbalance" Or ainttog = "decbalvsl" Then nextprompt("Factor (2)", "factor") Else nextprompt("Year number", "year")
            Case "factor"
                If value <= 0 Then reenter() : Exit Sub
                factor = value : liste("  " & factor & " factor") : nextprompt("Year number", "year")
            Case "year"
                If value <> Int(value) Or value < 1 Or value > Val(Years) Then reenter() : Exit Sub
                Year = value
                Dim life As Double = Val(Years), basis As Double = Val(Cost) - Val(Salvage), book As Double = Val(Cost)
                Dim rate As Double = Val(factor) / life, yeardeprec As Double, straight As Boolean
                sumdeprec = 0
                For y As Integer = 1 To CInt(value)
                    Select Case ainttog
                        Case "SL"
                            yeardeprec = basis / life
                        Case "sumyears"
                            yeardeprec = basis * (life - y + 1) / (life * (life + 1) / 2)
                        Case Else
                            deprec = book * rate : deprec2 = (book - Val(Salvage)) / (life - y + 1)
                            ' DB vs. SL takes straight line from the first year it gives more.
                            If ainttog = "decbalvsl" And deprec2 > deprec Then straight = True
                            yeardeprec = Math.Max(0, Math.Min(If(straight, deprec2, deprec), book - Val(Salvage)))
                    End Select
                    book = book - yeardeprec : sumdeprec = sumdeprec + yeardeprec
                Next
                RbookV = Val(Cost) - sumdeprec : RdepV = basis - sumdeprec
                liste("Year " & Year)
                If ainttog = "decbalvsl" Then
                    valueline("  ", deprec, "  DB") : valueline("  ", deprec2, "  SL")
                End If
                valueline("  ", yeardeprec, "  deprec.") : valueline("  ", sumdeprec, "  accum.")
                valueline("  ", RbookV, "  book val.") : valueline("  ", RdepV, "  remaining")
                liste("")
                nextprompt("Year number", "year")
        End Select
    End Sub
End Class
