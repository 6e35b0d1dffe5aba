' Draws function curves and pie charts onto the shared PTgraphics surface, and handles buttons
' that set the x factor and the shading limits. linefromdata steps x across xmin to xmax with one
' sample per horizontal pixel, gets each y from the user-function evaluator or a named built-in
' curve, maps it to pixels, clamps it and joins it to the previous point. The pie chart reads
' value and label fields from a file, totals them, and sweeps one colored wedge per entry, each
' starting where the last ended. Both end by refreshing GRbox. loadBAR appends a value and then
' redraws through BarGraph_Click with skipload set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
    'graphic items
#Region "Old Graphics Files, condensed"
    ''' <summary>
    ''' The nine arguments are coefficients for the built-in curve named by myfunction1, and each
    ''' curve uses only as many as it needs. When myfunction1 is empty the curve comes from the user
    ''' equation instead.
    ''' </summary>
    Public Sub linefromdata(ByVal aaa, ByVal bbb, ByVal ccc, ByVal ddd, ByVal eee, ByVal fff, ByVal ggg, ByVal hhh, ByVal kkk)
        '                     has parameters list   use value of parameter, p1 --           replaced with number.
        Dim xxj, xxjminus2 As Double

        Dim mypen As New System.Drawing.Pen(System.Drawing.Color.Green, 1)

        'data check for user defined functions
        If myfunction = "" Then
            ' The i-th character of paramlist names parameter i and is replaced by paramvalue(i),
            ' so eqnwparams holds the equation with only x left to fill in.
            For i = 1 To totalparams
                equationstring = insertparameter(equationstring, Mid(paramlist, i, 1), paramvalue(i))
            Next i
            eqnwparams = equationstring
        End If

        xxjminus2 = (xmax - xmin) / (386 - Xcorr)
        For xxj = xmin To xmax Step xxjminus2

            If myfunction1 = "" Then
                ' Each sample starts again from the parameter-filled template, because insertx
                ' overwrites equationstring with that sample's x.
                equationstring = eqnwparams
                equationstring = insertx(equationstring, xxj)
                Display.Text = equationstring
                xpresent = 0
                super = 1
                skip = 1
                runuserfunction(nosender, noargs)
                skip = 0
                super = 0

                yvalue = CDbl(Display.Text)
            Else
                Select Case myfunction1
                    Case "sin" : yvalue = Str(sinvalue(aaa, bbb, ccc, ddd, xxj))
                    Case "cos" : yvalue = Str(cosvalue(aaa, bbb, ccc, ddd, xxj))
                    Case "power" : yvalue = powervalue(aaa, bbb, xxj)
                    Case "exponen" : yvalue = exponenvalue(aaa, bbb, xxj)
                    Case "logbase10" : yvalue = logvalue(aaa, bbb, xxj)
                    Case "natlog" : yvalue = natlogvalue(aaa, bbb, xxj)
                    Case "line" : yvalue = linevalue(aaa, bbb, xxj)
                    Case "quadratic" : yvalue = Str(parabolavalue(aaa, bbb, ccc, xxj))
                    Case "cubic" : yvalue = Str(cubicvalue(aaa, bbb, ccc, ddd, xxj))
                    Case "quartic" : yvalue = Str(quarticvalue(aaa, bbb, ccc, ddd, eee, xxj))
                    Case "quintic" : yvalue = Str(quinticvalue(aaa, bbb, ccc, ddd, eee, fff, xxj))
                    Case "hexic" : yvalue = Str(hexicvalue(aaa, bbb, ccc, ddd, eee, fff, ggg, xxj))

                    Case "lorentzian1" : yvalue = Str(onelorentzianvalue(aaa, bbb, ccc, xxj))
                    Case "lorentzian2" : yvalue = Str(twolorentzianvalue(aaa, bbb, ccc, ddd, eee, fff, xxj))
                    Case "lorentzian3" : yvalue = Str(threelorentzianvalue(aaa, bbb, ccc, ddd, eee, fff, ggg, hhh, kkk, xxj))
                    Case "gaussian" : yvalue = Str(gaussianvalue(aaa, bbb, ccc, xxj))
                End Select
            End If
            ' Maps data to pixels, e.g. Xcorr 186, xmin 0, Xrange 10 and x = 5 gives 200 * 5 / 10
            ' = 100 before fixxX.
            newiy = fixxY(Ycorr * (yvalue - ymin) / Yrange)
            newix = fixxX((386 - Xcorr) * (xxj - xmin) / Xrange)
            ' Points outside the box are pinned just past its edges, so an off-range part of the
            ' curve runs along the border.
            newiXnewiYinrange()
            ' The first sample has no earlier point, so segments start from the second sample, and
            ' oldix/oldiy carry each point forward to the next.
            If xxj <> xmin Then
                PTgraphics.DrawLine(mypen, oldix, oldiy, newix, newiy)
            End If
            oldix = newix
            oldiy = newiy
        Next xxj
        ' The box is refreshed once, after all segments are drawn.
        GRbox.Refresh()
        mypen.Dispose()
    End Sub
    ''' <summary>
    ''' Clamps y to -1 through 151 and x to -1 through 388, working on the shared newix/newiy that
    ''' linefromdata has just set.
    ''' </summary>
    Sub newiXnewiYinrange()
        'check to make sure new values for x and y are not outside the point box, in which case the program will crash.
        If newiy < 0 Then newiy = -1
        If newiy > 150 Then newiy = 150 + 1
        If newix < 0 Then newix = -1
        If newix > 388 Then newix = 388
    End Sub
#End Region
#Region "Old Graphics Subroutines above"
    Private Sub CallWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CallWindow.Click
        graphics1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Evaluates the curve chosen by equationselect at atx. For "userfunction" the shared x is set
    ''' as text before calculateequation runs. A value that matches no case returns Nothing.
    ''' </summary>
    Function testeqn(ByVal atx)
        Select Case equationselect
            Case "line" : testeqn = linevalue(qda, qdb, atx)
            Case "userfunction"
                x = Str(atx)
                testeqn = calculateequation(equationstring)
            Case "normalcurve" : testeqn = normalcurvevalue(meen, stddev, atx)
            Case "parabola" : testeqn = parabolavalue(p, sd, c, atx)
            Case "parabola2" : testeqn = parabolavalue(qda, qdb, qdc, atx)
            Case "cubic2" : testeqn = cubicvalue(qda, qdb, qdc, qdd, atx)
        End Select
    End Function
    Private Sub AssignXfactor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignXfactor.Click
        If IsNumeric(Display.Text) And Display.Text <> "" Then
            ' Keeps the absolute value rounded to one decimal, e.g. "-2.46" gives 24.6, rounds to
            ' 25, and stores 2.5.
            Xfactor = 10 * Math.Abs(CDbl(Display.Text))
            Xfactor = Math.Round(Xfactor) / 10
            liste("New Xfactor= " & Str(Xfactor))
            liste("")
            Display.Text = ""
        Else
            ' Empty or non-numeric input only reports the current value.
            liste("Xfactor= " & Xfactor)
        End If
    End Sub

    Private Sub ClearShadingLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearShadingLimits.Click
        ' Both limits go to zero together, and the new values are then listed.
        minFILL = 0 : maxFILL = 0
        liste("Low shade limit= " & minFILL)
        liste("High shade limit= " & maxFILL)
    End Sub


    Private Sub AssignLowerX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignLowerX.Click
        If IsNumeric(Display.Text) And Display.Text <> "" Then
            ' The display text is stored only when numeric. Otherwise both current limits are
            ' listed and nothing changes.
            minFILL = Display.Text
            liste("New LOW shade limit= " & minFILL)
            Display.Text = ""
        Else
            liste("Low shade limit= " & minFILL)
            liste("High shade limit= " & maxFILL)

        End If
    End Sub

    Private Sub AssignUpperX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignUpperX.Click
        If IsNumeric(Display.Text) And Display.Text <> "" Then
            ' Mirrors AssignLowerX for the upper limit.
            maxFILL = Display.Text
            liste("New HIGH shade limit= " & maxFILL)
            Display.Text = ""
        Else
            liste("Low shade limit= " & minFILL)
            liste("High shade limit= " & maxFILL)

        End If
    End Sub
#Region "BarGraph"
    Private Sub DisplayBARGRAPH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayBARGRAPH.Click
        BarGraph_Click(nosender, noargs)
    End Sub
    ''' <summary>
    ''' Appends one value and keeps the running sum and the y range up to date, then redraws.
    ''' skipload is set before BarGraph_Click runs.
    ''' </summary>
    Sub loadBAR(ByVal entry)
        skipload = 1
        bars += 1
        ' Capacity doubles when the count reaches the upper bound, e.g. check2 8 becomes 16 at the
        ' 8th value. Preserve keeps earlier values.
        If bars = check2 Then
            check2 *= 2
            ReDim Preserve Ypoint(check2), Xpoint(check2)
        End If
        Ypoint(bars) = entry
        Ysum += entry
        If Ypoint(bars) > ymax Then ymax = Ypoint(bars)
        If Ypoint(bars) < ymin Then ymin = Ypoint(bars)
        BarGraph_Click(nosender, noargs)
    End Sub
#End Region
#Region "Pie Chart"
    Private Sub DisplaybyPieChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaybyPieChart.Click
        PieChart_Click(nosender, noargs)
    End Sub
    Private Sub PieChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PieChart.Click
        Dim s As String
        Dim myBrush, myBrush2 As Object
        Dim textX, textY, pieX, pieY, x3, y3, y1, y2 As Single
        Dim myfont As Object = New System.Drawing.Font(0, 9)

        PTgraphics.Clear(Color.White)

        ' With skipload 0 a file is chosen and read. Otherwise the entries, labels and total
        ' already in memory are drawn again.
        If skipload = 0 Then
            On Error GoTo Err_Handler

            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
                Dim myfile As String
                myfile = getfileonly(OpenFileDialog1.FileName)

                liste("Dataset as Pie Chart.")
                liste("File: " & myfile)

                ' A new file starts a new pie, with no labels left from an earlier one.
                etotal = 0 : total = 0 : ReDim labels(chck)
                Do While Not EOF(1)
                    etotal += 1
                    ' entries and labels grow by doubling, the same as in loadBAR.
                    If etotal = chck Then
                        chck *= 2
                        ReDim Preserve entries(chck)
                        ReDim Preserve labels(chck)
                    End If

                    ' Input reads one field at a time, so a line holding commas yields several
                    ' entries.
                    Input(1, s)
                    s = Trim(s)
                    ' Splits at the first space, or at the first tab if there is no space, e.g.
                    ' "12 Rent" gives entry " 12" and label "Rent". Negative values are made
                    ' positive. A field with no separator becomes the entry with an empty label.
                    findposition = 0 : findposition = findpos2(s, " ")
                    If findposition = 0 Then
                        findposition = findpos2(s, vbTab)
                    End If
                    If findposition <> 0 Then
                        Dim Len_s As Single
                        Len_s = Len(s)
                        entries(etotal) = Str(Math.Abs(Val(Trim(VB.Left(s, findposition - 1)))))
                        labels(etotal) = Trim(VB.Right(s, CInt(Len_s - findposition)))
                    Else
                        entries(etotal) = Trim(s)
                    End If
                    total += Val(entries(etotal))
                Loop

            Else
                liste("No dataset selected.")
                FileClose()
                Exit Sub
            End If
            FileClose(1)
            On Error GoTo 0
        Else
            'continue to use original data.
        End If

        'Graph stuff.
        y3 = 210 : x3 = 2
        ' The pie fills a 146 by 146 square at left 210, top 2. The first wedge starts at 90
        ' degrees, which in GDI+ points straight down.
        pieX = 146 : pieY = 146
        y2 = 90

        y1 = 0
        ' Subtracting 7 twice maps i 1 to 21 onto the seven colors. Entries 8 and 9 get Violet and
        ' DarkSalmon in place of Red and Orange, so they stand apart from entries 1 and 2.
        For i = 1 To etotal
            SETcolor = i
            If SETcolor > 7 Then SETcolor -= 7
            If SETcolor > 7 Then SETcolor -= 7

            Select Case SETcolor
                Case 1
                    If i <> 8 Then
                        myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
                        myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
                    Else
                        myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Violet)
                        myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Violet)
                    End If
                Case 2
                    If i <> 9 Then
                        myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Orange)
                        myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Orange)
                    Else
                        myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.DarkSalmon)
                        myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.DarkSalmon)
                    End If
                Case 3
                    myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Brown)
                    myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Brown)
                Case 4
                    myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Green)
                    myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Green)
                Case 5
                    myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
                    myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
                Case 6
                    myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.DeepSkyBlue)
                    myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.DeepSkyBlue)
                Case 7
                    myBrush = New System.Drawing.SolidBrush(System.Drawing.Color.DarkGray)
                    myBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.DarkGray)

            End Select


            'value = percentage.  
            Dim percentage As Single
            ' Each entry's share of the total as a percent, passed through processnumber1 for the
            ' legend and list.
            percentage = processnumber1(Str(Val(entries(i)) / total * 100))

            liste(entries(i) & "  " & labels(i) & "  " & percentage & "%")
            ' The sweep is the share of 360 degrees, e.g. 25 of a total of 100 gives 90. y2 adds
            ' it up so the next wedge starts at this one's end.
            y1 = Val(entries(i)) / total * 360
            PTgraphics.FillPie(myBrush, y3, x3, pieX, pieY, y2, y1)
            ' Entries 1 to 7 fill a legend column at x 5 from y 130 up to 40. Later entries reuse
            ' those heights in a second column at x 110.
            If i < 8 Then
                textX = 5 : textY = 145 - 15 * i
            Else
                textX = 110 : textY = 145 - 15 * (i - 7)
            End If
            PTgraphics.DrawString(percentage & "% " & labels(i), myfont, myBrush2, textX, textY)
            y2 = y2 + y1
        Next i
        liste("----------")
        ' Lists the sum of all entries under the per-entry lines.
        liste(" " & processnumber1(Str(total)))
        liste("")

        GRbox.Refresh()

        Exit Sub

' Reached on any error while reading the file, and it closes every open file so the next load can
' use file number 1 again.
Err_Handler:
        Display.Text = "Bad Data File." : FileClose()
    End Sub
#End Region
#End Region

End Class
