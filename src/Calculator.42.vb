Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The step handler of the entry flows that equationsender, equationsender2 and callenterstat
    ''' start: equation names the flow and quad its step. A flow runs round after round until the
    ''' tape is cleared or another menu is opened.
    ''' </summary>
    Private Sub ENTER_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ENTER.Click
        If eror <> 0 Then Exit Sub
        ' allfunck_Click and ythpower clear equation but leave ENTER visible.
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
                processnumber(Str(JJJ))
                liste("------------") : liste("J" & Val(qda) & "= " & stump) : liste("")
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
                processnumber(Str(linevalue(Val(qda), Val(qdb), value)))
                liste("Y= " & stump) : liste("")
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
                processnumber(Str(Val(qda) * Val(qdd) + Val(qdb) * value + Val(qdc)))
                liste("Z= " & stump) : liste("")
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
        liste(Format(number, "0"))
        Dim rest As Double = number, divisor As Double = 2, power As Integer, sign As String = "= "
        Do While divisor * divisor <= rest
            power = 0
            Do While rest Mod divisor = 0
                rest = rest / divisor : power = power + 1
            Loop
            If power > 0 Then
                liste(sign & Format(divisor, "0") & If(power > 1, "^" & power, "")) : sign = "* "
            End If
            divisor = If(divisor = 2, 3, divisor + 2)
        Loop
        If sign = "= " Then
            liste("= " & Format(number, "0") & "  (prime)")
        ElseIf rest > 1 Then
            liste("* " & Format(rest, "0"))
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
            processnumber(Str(answer)) : liste(qda & "= " & stump & " " & qde)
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
                processnumber(Str(area))
                liste("------------") : liste("Area= " & stump)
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
End Class
