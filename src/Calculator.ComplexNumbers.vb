' Implements complex-number arithmetic on text for the Calculator form, along with a timer-summary
' toggle, an equation-result printer, equation evaluation and a radians toggle. Numbers are kept
' as strings, either rectangular "aib" split at "i" or polar "r\angle" split at "\".
' processcomplex normalizes an entry, and complexFUNCTION converts polar operands with POLtoREC
' before doing the arithmetic. RECtoPOL converts back by borrowing the Display and trigfunction
' controls for an arctangent, then restores them. Several routines set the super, skip or closing2
' flags only around a call to another handler and reset them right after, so those flags must stay
' paired.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    Private Sub TimeStampPostLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeStampPostLabel.Click
        ' Does nothing while eror is nonzero.
        If eror <> 0 Then Exit Sub
        If TimeStampPostLabel.Checked = False Then
            TimeStampPostLabel.Checked = True
            labelcmd.BackColor = System.Drawing.Color.NavajoWhite
            ' Turning the stamp on starts a fresh TIMEall total.
            stampPL = True
            TIMEall = ""
        Else
            liste("Timer Exit.")
            ' closing2 is 1 only while labelcmd_Click runs.
            closing2 = 1
            Call labelcmd_Click(nosender, noargs)
            closing2 = 0
            TimeStampPostLabel.Checked = False
            labelcmd.BackColor = System.Drawing.SystemColors.Control
            stampPL = False
            timeTHEN = ""
            timeNOW = ""
            dayTHEN = ""
            dayNOW = ""
            clientTHEN = ""
            clientNOW = ""
            liste("Time distribution summary.")
            ' Lists client name/time pairs from index 1 up to timercheck, stopping at the first
            ' empty name, and blanks each listed entry as it goes.
            For cj = 1 To timercheck
                If NAMEclient(cj) = "" Then Exit For
                liste(NAMEclient(cj) & ":   " & TIMEclient(cj))
                NAMEclient(cj) = ""
                TIMEclient(cj) = ""
            Next cj
            ' The total printed below is whatever uncombtime leaves in hmstime for the accumulated
            ' TIMEall.
            uncombtime(TIMEall)
            TIMEall = hmstime
            liste("------------")
            liste("Total Time = " & TIMEall)
            TIMEall = ""
            liste("")
            ' Resets the client tables to indices 0 to 2 and timercheck to 2, ready for the next
            ' timing run.
            timercheck = 2
            cj = 0
            ReDim NAMEclient(2)
            ReDim TIMEclient(2)
        End If
    End Sub
    ''' <summary>
    ''' Prints the solved x and the residual v = y - eqnY, then sets quad and equation so the next
    ''' entry is read as a new Y to solve for.
    ''' </summary>
    Sub handleend(ByVal x As Object, ByVal eqnY As Object, ByVal counter As Object, ByVal iz As Object)
        ebox.Visible = False
        processnumber(Str(x))
        liste("x= " & stump)
        Dim test2 As Double
        Dim testvstore As Short
        test2 = y - eqnY
        testvstore = CShort(Decimalplaces.Text)
        ' ChkCurrency_Click runs after each change to Decimalplaces, so processnumber1 formats the
        ' residual under the temporary setting.
        Decimalplaces.Text = 1
        Call ChkCurrency_Click(nosender, noargs)
        test2 = processnumber1(Str(test2))
        Decimalplaces.Text = testvstore - 1
        Call ChkCurrency_Click(nosender, noargs)
        liste("v = " & test2)
        liste("['v' must = 0.] ")
        If slashes <> "" Then liste("Div/0= " & slashes)
        liste("")
        Display.Text = "input Y"
        quad = "eqnquad"
        equation = "givenYfindX"
        RejectDefault = 0
    End Sub
    Function calculateequation(ByVal equationstrng As Object)
        ' super and skip are 1 only while runuserfunction evaluates the equation text with x1x1
        ' as x.
        lockout3 = 0
        ' The equation text goes in through Display and x through x1x1, and the value is read back
        ' from Display.
        Display.Text = equationstrng
        x1x1 = Str(x)
        super = 1
        skip = 1
        Call runuserfunction(nosender, noargs)
        skip = 0
        super = 0
        ' On overflow the function exits without assigning, so it returns Nothing rather than a
        ' number.
        If goeror = 2 Then liste("CALCULATOR OVERFLOW.") : Exit Function
        If Display.Text = "" Then Display.Text = "0"
        calculateequation = CDbl(Display.Text)
    End Function
    Private Sub DoubleClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoubleClear.Click
        ' Clears the entry first, then the list.
        Call clear_Click(nosender, noargs)
        Call ClearList_Click(nosender, noargs)
    End Sub
    Function processcomplex(ByVal complexstring As Object)
        Dim length2 As Short
        Dim posbb As Short
        Dim real As String
        Dim im As String
        complexstring = Trim(CStr(complexstring))
        length2 = CShort(Len(complexstring))
        ' In i mode the separator is "i", otherwise "\". A missing separator gets a zero second
        ' part, and a leading or trailing separator gets a zero filled in, so "i5" becomes "0i5"
        ' and a lone "i" becomes "0i0". length2 still holds the old length here.
        If iACTIVE = 1 Then
            posbb = findpos2(complexstring, "i")
            If posbb = 0 Then complexstring = complexstring + "i0"
            If posbb = 1 Then complexstring = "0" + complexstring
            If posbb = length2 Then complexstring = complexstring + "0"
            posbb = findpos2(complexstring, "i")
        Else
            posbb = findpos2(complexstring, "\")
            If posbb = 0 Then complexstring = complexstring + "\0"
            If posbb = 1 Then complexstring = "0" + complexstring
            If posbb = length2 Then complexstring = complexstring + "0"
            posbb = findpos2(complexstring, "\")
        End If
        length2 = CShort(Len(complexstring))
        real = Trim(VB.Left(complexstring, posbb - 1))
        im = Trim(VB.Right(complexstring, CShort(length2 - posbb)))
        If real = "" Then real = "0"
        If im = "" Then im = "0"
        real = processnumber1((real))
        im = processnumber1((im))
        ' A zero imaginary part reduces the result to the real part alone, so "3i0" comes back as
        ' just the formatted 3.
        If CDbl(im) = 0 Then
            complexstring = real
        ElseIf iACTIVE = 1 Then
            complexstring = real + "i" + im
        Else
            complexstring = real + "\" + im
        End If
        processcomplex = complexstring
    End Function
    Function complexFUNCTION(ByVal first As Object, ByVal second As Object, ByVal mopp As Object)
        '***makes first & second machine parsable
        If findpos2(first, "\") <> 0 Then first = POLtoREC(first)
        If findpos2(second, "\") <> 0 Then second = POLtoREC(second)
        first = Trim(first)
        second = Trim(second)
        Dim length4 As Short
        Dim real1 As Short
        Dim IMAG1 As String
        Dim length5 As Short
        Dim real2 As Short
        Dim IMAG2 As String
        Dim firstIMAG As String
        Dim secondIMAG As String
        length4 = CShort(Len(first)) 'the length
        length5 = CShort(Len(second)) 'the length
        real1 = findpos2(first, "i") 'position of real or polr subset (in firstpart)
        ' Same padding as processcomplex; the end check uses the length from before any "0" was
        ' prefixed.
        If real1 = 0 Then first = first + "i0"
        If real1 = 1 Then first = "0" + first
        If real1 = length4 Then first = first + "0"
        real2 = findpos2(second, "i") 'polr or real subset (in secondpart)
        If real2 = 0 Then second = second + "i0"
        If real2 = 1 Then second = "0" + second
        If real2 = length5 Then second = second + "0"
        '***machine goes through each numstring, and separates database.
        length4 = CShort(Len(first)) 'the length
        length5 = CShort(Len(second)) 'the length
        real1 = findpos2(first, "i") 'position of real or polr subset (in firstpart)
        real2 = findpos2(second, "i") 'polr or real subset (in secondpart)
        ' firstIMAG and secondIMAG hold the text before the "i", which is the real part; IMAG1 and
        ' IMAG2 hold the imaginary part.
        firstIMAG = VB.Left(first, real1 - 1)
        IMAG1 = VB.Right(first, CShort(length4 - real1))
        secondIMAG = VB.Left(second, real2 - 1)
        IMAG2 = VB.Right(second, CShort(length5 - real2))
        If firstIMAG = "" Then firstIMAG = "0"
        If secondIMAG = "" Then secondIMAG = "0"
        ' mopp picks the operation: 1 add, 2 subtract, 3 multiply, 4 divide. REALanswer,
        ' IMAGanswer and FINALanswer are not declared here, so any other mopp leaves them with
        ' their previous contents.
        Select Case mopp
            Case 1 '***answer for addition of two complex numbers
                REALanswer = Str(CDbl(firstIMAG) + CDbl(secondIMAG))
                IMAGanswer = Str(CDbl(IMAG1) + CDbl(IMAG2))
            Case 2 '***answer for subtraction of two complex numbers
                REALanswer = Str(CDbl(firstIMAG) - CDbl(secondIMAG))
                IMAGanswer = Str(CDbl(IMAG1) - CDbl(IMAG2))
            Case 3 '***answer for multiplication of two complex numbers
                ' (a+bi)(c+di) = (ac-bd) + (ad+bc)i, so 1i2 times 3i4 gives -5i10.
                REALanswer = Str(CDbl(firstIMAG) * CDbl(secondIMAG) - (CDbl(IMAG1) * CDbl(IMAG2)))
                IMAGanswer = Str(CDbl(firstIMAG) * CDbl(IMAG2) + CDbl(secondIMAG) * CDbl(IMAG1))
            Case 4 '***answer for division of two complex numbers
                ' A zero divisor sets eror to 1 and returns "1".
                If CDbl(secondIMAG) = 0 And CDbl(IMAG2) = 0 Then eror = 1 : liste("Division by ZERO.") : complexFUNCTION = "1" : Exit Function
                ' Divides by c²+d²: 1i2 over 3i4 gives (3+8)/25 = 0.44 and (6-4)/25 = 0.08, or
                ' "0.44i0.08".
                REALanswer = Str(CDbl(firstIMAG) * CDbl(secondIMAG) + (CDbl(IMAG1) * CDbl(IMAG2)))
                REALanswer = Str(CDbl(REALanswer) / ((CDbl(secondIMAG) ^ 2) + (CDbl(IMAG2) ^ 2)))
                IMAGanswer = Str((CDbl(IMAG1) * CDbl(secondIMAG)) - (CDbl(firstIMAG) * CDbl(IMAG2)))
                IMAGanswer = Str(CDbl(IMAGanswer) / ((CDbl(secondIMAG) ^ 2) + (CDbl(IMAG2) ^ 2)))
        End Select
        ' The values are trimmed because Str puts a leading space before positive numbers.
        If CDbl(IMAGanswer) = 0 Then
            FINALanswer = Trim(REALanswer)
        Else
            FINALanswer = Trim(REALanswer) + "i" + Trim(IMAGanswer)
        End If
        complexFUNCTION = FINALanswer
    End Function
    Function POLtoREC(ByVal POLstring As Object)
        Dim POLr As String
        Dim POLang As String
        Dim lengthr As Short
        Dim positionr As Short
        Dim reall As String
        Dim imaginaryl As String
        POLstring = Trim(CStr(POLstring))
        lengthr = CShort(Len(POLstring))
        positionr = findpos2(POLstring, "\") 'locates the \ sign; position of the subset polr in string
        ' The padding turns "\30" into "0 \30" and a bare "5" into "5 \ 0".
        If positionr = 1 Then POLstring = "0 " + POLstring
        If positionr = 0 Then POLstring = POLstring + " \ 0"
        If positionr = lengthr Then POLstring = POLstring + " 0"
        lengthr = CShort(Len(POLstring))
        positionr = findpos2(POLstring, "\")
        POLr = Trim(VB.Left(POLstring, positionr - 1))
        If POLr = "" Then POLr = "0"
        POLang = Trim(VB.Right(POLstring, CShort(lengthr - positionr)))
        '***converts POLR to RECTangular
        reall = Trim(Str(CDbl(POLr) * Math.Cos(CDbl(POLang) * Math.PI / 180)))
        imaginaryl = Trim(Str(CDbl(POLr) * Math.Sin(CDbl(POLang) * Math.PI / 180)))
        POLtoREC = reall + "i" + imaginaryl
    End Function
    Function RECtoPOL(ByVal RECstring As Object)
        Dim POLtheta As String
        Dim newPOLtheta As String
        Dim Trigfunc As String
        Dim toslash As String
        Dim real3 As String
        Dim image1 As String
        Dim length3 As Short
        Dim length3r As Short
        Dim positionx As Short
        Dim zz As String
        RECstring = Trim(CStr(RECstring))
        length3 = CShort(Len(RECstring))
        length3r = findpos2(RECstring, "i")
        If length3r = 1 Then RECstring = "0" + RECstring
        If length3r = length3 Then RECstring = RECstring + "0"
        ' Text with no "i" is already real and is returned unchanged.
        If length3r = 0 Then RECtoPOL = RECstring : Exit Function
        length3 = CShort(Len(RECstring))
        positionx = findpos2(RECstring, "i")
        real3 = Trim(VB.Left(RECstring, positionx - 1))
        image1 = Trim(VB.Right(RECstring, CShort(length3 - positionx)))
        If real3 = "" Then real3 = "0"
        If image1 = "" Then image1 = "0"
        ' POLtheta is the tangent of the angle, imaginary over real.
        If CDbl(real3) <> 0 Then
            If CDbl(image1) > 0 Then
                POLtheta = Str(CDbl(image1) / CDbl(real3))
            Else
                POLtheta = Str(CDbl(image1) / CDbl(real3))
            End If
        Else
            ' With a zero real part the magnitude is the size of the imaginary part and the angle
            ' is fixed at 90 or -90.
            zz = image1
            If CDbl(zz) > 0 Then
                Trigfunc = "90"
            Else
                Trigfunc = "-90"
            End If
            RECtoPOL = CStr(Math.Abs(CDbl(zz))) + " \ " + Trigfunc
            Exit Function
        End If
        '***deals with 3rd, 4th quadrants
        toslash = Display.Text
        newPOLtheta = trigfunction.Text
        trigfunction.Text = "tan-1"
        Display.Text = POLtheta
        super = 1
        trigfunction_Click(nosender, noargs)
        super = 0
        Trigfunc = Trim(Display.Text)
        ' For a negative real part the angle turns by 180 towards the sign of the imaginary part,
        ' so -3i3 gives 135 and -3i-3 gives -135.
        If CDbl(real3) < 0 Then Trigfunc = CStr(CDbl(Trigfunc) + If(CDbl(image1) < 0, -180, 180))
        Display.Text = toslash
        trigfunction.Text = newPOLtheta
        ' The magnitude is the imaginary part over the sine of the angle. For 3i4 the ratio is
        ' 1.333…, the angle about 53.13, and 4/sin(53.13°) gives 5. For -3i3 the angle is 135 and
        ' the magnitude 3/sin 135° ≈ 4.243.
        If CDbl(image1) <> 0 Then
            zz = Trim(Str(CDbl(image1) / Math.Sin(CDbl(Trigfunc) * Math.PI / 180)))
        Else
            ' With no imaginary part the magnitude is the size of the real part.
            zz = CStr(Math.Abs(CDbl(real3)))
        End If
        preprint = 0
        RECtoPOL = CStr(zz) & " \ " & CStr(Trigfunc)
    End Function
    Private Sub SelectRadians_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectRadians.Click
        ' The checked state is flipped by hand rather than automatically.
        If SelectRadians.Checked = True Then
            SelectRadians.Checked = False
        Else
            SelectRadians.Checked = True
        End If
        ' 57.29577951308232 is 180/π, the number of degrees in one radian; unchecking sets the
        ' factor back to 1.
        If SelectRadians.Checked Then RADcon = 57.29577951308232 Else RADcon = 1
    End Sub
End Class
