' Draws a bar graph of numbers read from a text file, plots equation curves on the same picture
' surface, and formats numbers as currency strings. BarGraph_Click loads values into Ypoint, works
' out the mean and spread, and draws bars above and below a baseline row Ycorr. SimpleXY_Click
' samples the current equation into graphYpoints, sets Yfactor, and draws the curve and its axes,
' then enables NextXY. NextXY_Click reuses that Xfactor, Yfactor and graphYpoints to overlay
' further equations and to shade between curves. The currency menu handlers set the prefix ds,
' which money puts in front of each amount it formats.
Imports System.Convert
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Brush passed to DrawString for the bar graph's tick labels.
    ''' </summary>
    Dim PTbrush As Object

    ''' <summary>
    ''' When skipload is nonzero, no file is read and the graph is redrawn from the Ypoint, bars,
    ''' Ysum, ymax and ymin already held. Positions are in pixels of a plot about 386 wide and 150
    ''' tall, with the zero baseline at row Ycorr.
    ''' </summary>
    Private Sub BarGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarGraph.Click
        Dim xy, shortname As String
        Dim jj, bb, bbb, jjj, KK, LL, CC As Single
        Dim redpen As Pen
        redpen = New Pen(Color.Red, 1)
        Dim bluepen As Pen
        bluepen = New Pen(Color.Blue, 1)
        Dim greenpen As Pen
        greenpen = New Pen(Color.Green, 1)
        Dim redbrush As Object
        redbrush = New SolidBrush(Color.Red)
        PTtext = New Font(0, 8)
        PTgraphics.Clear(Color.White)
        GRbox.Refresh()
        ' Bars start three pixels in from the left edge, just right of the vertical axis drawn at
        ' x=2.
        Xcorr = 3
        Dim i, br, temp1, temp2, temp3, ymean, temp6, temp5, txty As Single
        Dim variance As Double
        Dim builder As Int16
        Dim txt As Single
        If skipload = 0 Then
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
                shortname = getfileonly(OpenFileDialog1.FileName)

                liste("Bar Graph of data:")
                liste("File: " & shortname)
                ' A new file starts a new count, sum and extremes.
                bars = 0 : Ysum = 0 : ymax = -10 ^ 200 : ymin = 10 ^ 200
                Do While Not EOF(1)
                    bars += 1
                    ' Capacity doubles when it is full, and ReDim Preserve keeps the values
                    ' already read.
                    If bars > check2 Then check2 = check2 * 2 : ReDim Preserve Ypoint(check2)
                    Input(1, xy)
                    xy = Trim(xy)
                    ' A single non-numeric entry aborts the whole load, and no graph is drawn.
                    If IsNumeric(xy) Then Ypoint(bars) = xy Else liste("Bad data set.") : FileClose() : Exit Sub
                    If Ypoint(bars) > ymax Then ymax = Ypoint(bars)
                    If Ypoint(bars) < ymin Then ymin = Ypoint(bars)
                    Ysum = Ysum + Ypoint(bars)
                Loop
                FileClose(1)
            Else
                liste("No dataset selected.")
                FileClose()
                Exit Sub
            End If
        End If
        If skipload = 0 Then liste("Data Points= " & bars)
        ymean = Ysum / bars
        If skipload = 0 Then liste("Data Mean= " & processnumber1(Str(ymean)))
        ' jjj is the value span that the 150-pixel height must cover: ymax when all values are
        ' nonnegative, ymax-ymin when signs are mixed, and |ymin| when all values are nonpositive.
        ' It also sets the tick label step below.
        If ymax > 0 And ymin >= 0 Then
            jjj = ymax
        ElseIf ymax > 0 And ymin < 0 Then
            jjj = ymax - ymin
        ElseIf ymax <= 0 And ymin < 0 Then
            jjj = Abs(ymin)
        End If
        ' Ycorr is the pixel row of the zero baseline. With mixed signs both branches give
        ' ymax/(ymax-ymin)*150; for example, ymax=30 and ymin=-10 give 30/40*150 = 112.5.
        ' All-positive data puts the baseline near the bottom (149), and all-nonpositive data puts
        ' it near the top (2).
        If ymax > 0 Then
            If ymin <= 0 Then
                If Abs(ymin) < ymax Then
                    Ycorr = ymax / jjj * 150
                Else
                    Ycorr = 150 - (Abs(ymin) / jjj) * 150
                End If
            Else
                Ycorr = 149
            End If
        Else
            Ycorr = 2
        End If

        ' Each bar gets an equal share of the 383 pixels between Xcorr and 386, so 10 values give
        ' bars 38.3 wide.
        br = ((386 - Xcorr) / bars)
        i = Xcorr
        ' txty, the larger magnitude of the two extremes, is the value that reaches full height on
        ' the taller side of the baseline.
        If Abs(ymax) > Abs(ymin) Then
            txty = Abs(ymax)
        Else
            txty = Abs(ymin)
        End If
        variance = 0
        For bb = 1 To bars
            ' The sum of squared deviations from the mean is built in the same pass that draws the
            ' bars, and it is divided by bars after the loop.
            variance = variance + (((ymean - Ypoint(bb))) ^ 2)
            ' When the positive extreme dominates, values are scaled to the Ycorr-1 pixels above
            ' the baseline; otherwise they are scaled to the 150-Ycorr pixels below it.
            If Abs(ymax) > Abs(ymin) Then
                txt = fixxY(Ypoint(bb) * (Ycorr - 1) / txty)
            Else
                txt = fixxY(Ypoint(bb) * (150 - Ycorr) / txty)
            End If
            ' DrawRectangle needs a positive height. Positive bars therefore start at their own
            ' row and extend down to Ycorr, while negative bars start at Ycorr and extend down to
            ' their row.
            If Ypoint(bb) >= 0 Then
                PTgraphics.DrawRectangle(PTtool2, i, txt, br, Ycorr - txt)
            Else
                PTgraphics.DrawRectangle(PTtool2, i, Ycorr, br, txt - Ycorr)
            End If
            i = i + br
        Next bb
        ' getmean chooses the spread shown. A value of 2 keeps the population variance, 4
        ' suppresses the band, and every other value takes the square root to give the population
        ' standard deviation.
        Select Case getmean
            Case 1
                variance = (variance / bars) ^ 0.5
            Case 2
                variance = (variance / bars)
            Case 3
                variance = (variance / bars) ^ 0.5
            Case 4
                variance = 0
            Case Else
                variance = (variance / bars) ^ 0.5
        End Select
        ' The mean, the band edges and nextmedian are converted with the same scale as the bars,
        ' so the lines line up with them.
        If Abs(ymax) > Abs(ymin) Then
            temp2 = fixxY((ymean + variance) * (Ycorr - 1) / txty)
            temp1 = fixxY((ymean - variance) * (Ycorr - 1) / txty)
            ymean = fixxY(ymean * (Ycorr - 1) / txty)
            nextmedian = fixxY(nextmedian * (Ycorr - 1) / txty)
        Else
            temp2 = fixxY((ymean + variance) * (150 - Ycorr) / txty)
            temp1 = fixxY((ymean - variance) * (150 - Ycorr) / txty)
            ymean = fixxY(ymean * (150 - Ycorr) / txty)
            nextmedian = fixxY(nextmedian * (150 - Ycorr) / txty)
        End If


        If ymin >= 0 Then
            PTgraphics.DrawLine(redpen, 2, 0, 2, 150)
            PTgraphics.DrawLine(redpen, 2, Ycorr, 386, Ycorr)
        Else
            PTgraphics.DrawLine(redpen, 2, 0, 2, 150)
            PTgraphics.DrawLine(redpen, 2, Ycorr, 386, Ycorr)

        End If


        ' The blue line marks the mean, or the median from nextmedian when the mean control reads
        ' "med". A graph with a single bar gets no line.
        If bars > 1 Then
            If mean.Text <> "med" Then PTgraphics.DrawLine(bluepen, 2, ymean, 386, ymean) Else PTgraphics.DrawLine(bluepen, 2, nextmedian, 386, nextmedian)
        End If

        ' Green dashed lines are drawn one spread above and one below the mean. They are skipped
        ' when the spread is zero, which includes getmean 4.
        If variance <> 0 Then dashedline(temp1, 25, 5) : dashedline(temp2, 25, 5)
        jj = 2
        KK = 5
        LL = 0
        ' Ticks go every 30 pixels upward from the baseline. The baseline tick itself is
        ' unlabelled, and the k-th tick above is labelled k*jjj/5, so five steps cover the
        ' 150-pixel height; jjj=40 gives labels 8, 16, 24 and so on.
        For bb = Ycorr To 0 Step -30
            bbb = bb
            CC = bbb
            PTgraphics.DrawLine(redpen, jj, bbb, KK, CC)
            If bb <> Ycorr Then PTgraphics.DrawString(Trim(Str(LL)), PTtext, PTbrush, jj + 4, bbb - 6)
            LL = LL + (Val(processnumber1(Str(jjj / 5))))
        Next bb
        LL = 0
        ' Ticks below the baseline, down to row 180, use the same step negated.
        For bb = Ycorr To 180 Step 30
            bbb = bb
            CC = bbb
            PTgraphics.DrawLine(redpen, jj, bbb, KK, CC)
            If bb <> Ycorr Then PTgraphics.DrawString(Trim(Str(LL)), PTtext, PTbrush, jj + 4, bbb - 6)
            LL = LL - (Val(processnumber1(Str(jjj / 5))))
        Next bb

        If skipload = 0 Then liste("Std. Dev.= " & processnumber1(Str(variance)))
        If skipload = 0 Then liste("Largest Value= " & CStr(ymax))
        If skipload = 0 Then liste("Smallest Value= " & CStr(ymin))
        If skipload = 0 Then liste("")
        GRbox.Refresh()
        redpen.Dispose() : bluepen.Dispose() : greenpen.Dispose() : redbrush.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a horizontal dashed line at row Yvalue from x=2 to 387, with a dash jummp pixels long
    ''' every stepe pixels; (25, 5) gives 5-pixel dashes with 20-pixel gaps.
    ''' </summary>
    Sub dashedline(ByVal Yvalue, ByVal stepe, ByVal jummp)
        Dim i As Single
        Dim hotpink As Pen
        hotpink = New Pen(Color.Green, 1)
        For i = 2 To 387 Step stepe
            PTgraphics.DrawLine(hotpink, i, Yvalue, i + jummp, Yvalue)
        Next i
        hotpink.Dispose()
    End Sub

    ''' <summary>
    ''' Overlays another equation from the display on the current graph. It uses the Xfactor,
    ''' Yfactor, xlimit and graphYpoints left by SimpleXY_Click, which enables this button.
    ''' </summary>
    Private Sub NextXY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextXY.Click
        Dim BluePen As New Pen(Color.Green, 1)
        Dim RedPen As New Pen(Color.Brown, 1)
        Dim BlackPen As New Pen(Color.Indigo, 1)
        Dim GreenPen As New Pen(Color.DarkOrange, 1)
        ' Only text that starts with ":" is taken as an equation; anything else ends the handler
        ' before any drawing.
        If Trim(Microsoft.VisualBasic.Left(Display.Text, 1)) = ":" Then
            liste(Display.Text)
            processequation(Trim(Display.Text))
            Display.Text = finalfulldisplay
            equationstring = Display.Text
            xpresent = 0
        Else
            Display.Text = "No Equation."
            liste("No equation in display.")
            Exit Sub
        End If
        ' divbyzero2 is raised while testeqn is sampled and is cleared once the loop ends.
        divbyzero2 = 1

        checker = 0
        ' checker counts samples from 1 in the same order in which SimpleXY_Click filled
        ' graphYpoints, so graphYpoints(checker) is the first curve's value at the same x.
        For ii = -xlimit To xlimit
            checker = checker + 1
            ' On the first sample, the previous point is set to the current one, so the first
            ' segment has zero length instead of starting from a leftover point.
            If ii = -xlimit Then
                oldix = fixxX(ii / Xfactor)
                oldiy = fixxY(Yfactor * (testeqn(ii)))
            End If

            rawx = ii / Xfactor
            rawy = Yfactor * (testeqn(ii))

            newix = fixxX(rawx)
            newiy = fixxY(rawy)
            newiXnewiYinrange()


            ' SETcolor picks the pen and advances after each curve, cycling from 0 to 3, so
            ' successive overlays rotate through four colours.
            Select Case SETcolor
                Case 0
                    PTgraphics.DrawLine(BluePen, newix, newiy, oldix, oldiy)
                Case 1
                    PTgraphics.DrawLine(RedPen, newix, newiy, oldix, oldiy)
                Case 2
                    PTgraphics.DrawLine(BlackPen, newix, newiy, oldix, oldiy)
                Case 3
                    PTgraphics.DrawLine(GreenPen, newix, newiy, oldix, oldiy)
                Case 4
            End Select

            ' When both fill bounds are nonzero, they are put in order, and for x inside the range
            ' the gap between this curve and the first curve is shaded with vertical strokes.
            If minFILL <> 0 And maxFILL <> 0 Then
                Dim tempz As Single
                If minFILL > maxFILL Then tempz = minFILL : minFILL = maxFILL : maxFILL = tempz
                If rawx >= minFILL / Xfactor And rawx <= maxFILL / Xfactor Then
                    rawy = Yfactor * (graphYpoints(checker))
                    oldiy = fixxY(rawy)
                    If newiy >= Ycorr Then PTgraphics.DrawLine(PTtoolA, newix, newiy, newix, oldiy) Else : PTgraphics.DrawLine(PTtoolA, newix, newiy, newix, oldiy)
                End If
            End If

            ' The current point becomes the start of the next segment.
            oldix = newix
            oldiy = newiy
        Next ii
        SETcolor = SETcolor + 1
        If SETcolor > 3 Then SETcolor = 0
        divbyzero2 = 0
        GRbox.Refresh()
        Display.Text = ""
        lockout3 = 0
    End Sub
    ''' <summary>
    ''' Samples the selected equation across -xlimit..xlimit and scales it to fit the plot. It then
    ''' draws the curve, an optional fill down to the axis, and labelled axes.
    ''' </summary>
    Private Sub SimpleXY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleXY.Click
        Dim styp, i As Single
        Dim redpen As New Pen(Color.Red, 1)
        Dim redbrush As Object
        Dim PTtext As Object
        redbrush = New SolidBrush(Color.Red)
        PTtext = New Font(0, 8)
        PTgraphics.Clear(Color.White)
        GRbox.Refresh()
        '******************MAX MIN's
        If Xfactor = 0 Then Xfactor = 1
        Dim ymax As Double = -1E+200
        Dim ymin As Double = 1.0E+200
        Dim fpoint, spoint As Double
        ' ylimit caps the extremes used for scaling: 50 times |qdc| for parabola2, 10 times |qdd|
        ' for cubic2, and 3000 otherwise.
        Select Case equationselect
            Case "parabola2"
                ylimit = Abs(CType(qdc, Double)) * 50
                xlimit = Xfactor * 300
            Case "cubic2"
                ylimit = Abs(CType(qdd, Double)) * 10
                xlimit = Xfactor * 300
            Case Else
                ylimit = 3000
                xlimit = Xfactor * 300
        End Select
        Select Case equationselect
            Case "userfunction"
                If Trim(Microsoft.VisualBasic.Left(Display.Text, 1)) = ":" Then
                    liste(Display.Text)
                    processequation(Trim(Display.Text))
                    Display.Text = finalfulldisplay
                    equationstring = Display.Text
                    xpresent = 0
                Else
                    Display.Text = "No Equation."
                    liste("No equation in display.")
                    Exit Sub
                End If
            Case "normalcurve"
            Case "parabola"
                Display.Text = usercurver
                equationstring = usercurver
                xpresent = 0
        End Select
        Dim xy As Int32
        xy = 0
        divbyzero2 = 1
        ' The array has one slot per integer i plus spare slots, and filling starts at index 1
        ' because xy is incremented before use.
        ReDim graphYpoints(xlimit * 2 + 10)
        For i = -xlimit To xlimit
            xy = xy + 1
            graphYpoints(xy) = testeqn(i)
            ' When testeqn flags a division by zero, the sample is replaced with the previous
            ' sample, so the point shows as a flat step rather than a spike.
            If divbyzeroACTIVE = 1 Then
                graphYpoints(xy) = divbyzeroHOLD
                divbyzeroACTIVE = 0
            End If
            If graphYpoints(xy) > ymax Then ymax = graphYpoints(xy)
            If graphYpoints(xy) < ymin Then ymin = graphYpoints(xy)
            divbyzeroHOLD = graphYpoints(xy)
        Next i

        divbyzero2 = 0
        ' The extremes are clamped to ±ylimit before scaling, so a very steep curve does not
        ' flatten the rest of the plot.
        If ymax > ylimit Then ymax = ylimit
        If ymin < -ylimit Then ymin = -ylimit
        SelectAxes(-5, ymin, 5, ymax)

        Select Case equationselect
            Case "userfunction"
                liste("Display image created for:")
                liste(equationstring)
                liste("Ymax= " & ymax)
                liste("Ymin= " & ymin)
                liste("Xfactor= " & Xfactor)
                liste("")
        End Select

        ' Yfactor is the ratio of Ycorr to the pixel gap between Ycorr and the row fixxY gives for
        ' the dominant extreme. It is negated when the negative extreme is larger in magnitude.
        If Abs(ymax) >= Abs(ymin) Then
            fpoint = fixxY(ymax)
            Yfactor = Ycorr / (Ycorr - fpoint)
        Else
            fpoint = fixxY(ymin)
            Yfactor = -1 * Ycorr / (Ycorr - fpoint)
        End If
        divbyzero2 = 1
        xy = 0
        For i = -xlimit To xlimit
            xy = xy + 1
            If i = -xlimit Then
                oldix = fixxX(i / Xfactor)
                oldiy = fixxY(Yfactor * graphYpoints(xy))
            End If

            rawx = i / Xfactor
            rawy = Yfactor * graphYpoints(xy)

            newix = fixxX(rawx)
            newiy = fixxY(rawy)
            newiXnewiYinrange()
            PTgraphics.DrawLine(PTtool2, newix, newiy, oldix, oldiy)
            ' Here a single nonzero bound is enough to fill. Shading runs from the curve to the
            ' axis row Ycorr, stopping one pixel short at each end, and the x=0 column is skipped.
            If minFILL <> 0 Or maxFILL <> 0 Then
                Dim tempz As Single
                If minFILL > maxFILL Then tempz = minFILL : minFILL = maxFILL : maxFILL = tempz
                If rawx >= minFILL / Xfactor And rawx <= maxFILL / Xfactor Then
                    If rawx <> 0 Then
                        If newiy >= Ycorr Then PTgraphics.DrawLine(PTtoolA, newix, newiy - 1, newix, Ycorr + 1) Else PTgraphics.DrawLine(PTtoolA, newix, newiy + 1, newix, Ycorr - 1)
                    End If
                End If
            End If
            oldix = newix
            oldiy = newiy
        Next i
        divbyzero2 = 0

        'x-axis
        oldix = 0
        oldiy = 0
        ' Small ticks are drawn every 30 x units and labelled only when Xfactor is below 0.8;
        ' every 150 units a taller tick is always labelled.
        For i = -xlimit To xlimit Step 30
            oldix = fixxX(i / Xfactor)
            newix = oldix
            oldiy = fixxY(-2)
            newiy = fixxY(2)
            PTgraphics.DrawLine(redpen, oldix, oldiy, newix, newiy)
            If Xfactor < 0.8 Then
                If i <> 0 Then PTgraphics.DrawString(Trim(Str(i)), PTtext, redbrush, oldix - 11, oldiy + 1)
            End If

            If i / 150 = Int(i / 150) Then
                oldiy = fixxY(-2)
                newiy = fixxY(6)
                PTgraphics.DrawLine(redpen, oldix, oldiy, newix, newiy)
                If i <> 0 Then PTgraphics.DrawString(Trim(Str(i)), PTtext, redbrush, oldix - 11, oldiy + 1)
            End If
        Next i
        'y-axis
        For i = -ylimit To ylimit Step 15
            oldix = fixxX(-1)
            newix = fixxX(3)
            oldiy = fixxY(i)
            newiy = oldiy
            ' When Xcorr is 376 the vertical axis sits at the right edge, so ticks reach further
            ' and labels go to the left of it.
            If Xcorr = 376 Then
                PTgraphics.DrawLine(redpen, oldix, oldiy, newix + 5, newiy)
            Else
                PTgraphics.DrawLine(redpen, oldix, oldiy, newix, newiy)
            End If
            If i / 30 = Int(i / 30) Then
                If i <> 0 Then
                    styp = Val(processnumber1(Str(i / Yfactor)))
                    If Xcorr = 376 Then
                        PTgraphics.DrawString(Trim(Str(styp)), PTtext, redbrush, oldix - 28, oldiy - 7)
                    Else
                        PTgraphics.DrawString(Trim(Str(styp)), PTtext, redbrush, oldix + 4, oldiy - 7)
                    End If
                End If
            End If
        Next i
        oldix = 0
        oldiy = 0
        ' The refresh is left out when ainttog is "usercurve".
        If ainttog = "usercurve" Then
        Else
            GRbox.Refresh()
        End If
        ' Overlays are enabled and Xfactor changes are locked out, so NextXY_Click scales its
        ' curves the same way as this graph.
        NextXY.Enabled = True
        AssignXfactor.Enabled = False
        lockout3 = 0
        Display.Text = ""
    End Sub 'simplegraph
    Function encryptreg(ByVal CustName)
    End Function

    Private Sub FindRegNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindRegNum.Click
        Dim RegNum As String
    End Sub
    ''' <summary>
    ''' Formats a numeric string as currency: it fills in missing decimal places, groups thousands,
    ''' adds the ds prefix and shows negatives in parentheses. The input comes back unchanged when
    ''' super is 1, when it is not numeric, when it contains "E", or when currency mode is off.
    ''' </summary>
    Function money(ByVal rawnumber)
        If super = 1 Then Return rawnumber
        Dim zz As Int16
        Dim decimalize As Int16
        If IsNumeric(rawnumber) Then
            If findpos2(rawnumber, "E") <> 0 Then Return rawnumber
        Else
            Return rawnumber
        End If
        ' Currency mode means Label4 reads "Currency", openmoney is 1, or ENTER is visible.
        ' openmoney is a one-shot flag that is cleared here.
        If Label4.Text = "Currency" Or openmoney = 1 Or ENTER.Visible Then openmoney = 0 Else Return rawnumber
        If rawnumber = "" Then Exit Function
        decimalize = 0
        rawnumber = Trim(rawnumber)
        Dim x As Int16
        Dim endpos, beginpos As Int16
        endpos = Len(rawnumber)
        ' The minus sign is removed and remembered in zz, so only the digits are grouped.
        If Microsoft.VisualBasic.Left(rawnumber, 1) = "-" Then
            zz = 1
            rawnumber = Microsoft.VisualBasic.Right(rawnumber, endpos - 1)
            endpos = endpos - 1
        End If
        If Microsoft.VisualBasic.Left(rawnumber, 1) = "." Then rawnumber = "0" & rawnumber : endpos = endpos + 1
        beginpos = endpos
        With rawnumber
            ' Scans from the right for the decimal point. A point in last place gets "00"
            ' appended, one digit after it gets "0", and two or more digits are left alone;
            ' beginpos stops on the point.
            For beginpos = endpos To 1 Step -1
                Dim comparemethis As String
                comparemethis = Mid(rawnumber, beginpos, 1)
                If comparemethis = "." And beginpos = endpos Then
                    rawnumber = rawnumber & "00"
                    decimalize = 1
                    Exit For
                ElseIf comparemethis = "." And beginpos = endpos - 1 Then
                    rawnumber = rawnumber & "0"
                    decimalize = 2
                    Exit For
                ElseIf comparemethis = "." And beginpos <= endpos - 2 Then
                    decimalize = 3
                    Exit For
                End If
            Next beginpos
            ' With no point, ".00" is appended and beginpos is placed where the point now is.
            If decimalize = 0 Then rawnumber = rawnumber & ".00" : beginpos = endpos + 1 : endpos = endpos + 3
            If decimalize = 1 Then endpos = endpos + 2
            If decimalize = 2 Then endpos = endpos + 1
            ' beginpos moves to the digit just before the last three integer digits, and a comma
            ' is inserted after it, then every three digits leftward while digits remain. For
            ' example, "-1234.5" becomes "1234.50" with the point at 5 and beginpos 1, which gives
            ' "1,234.50" and finally "($ 1,234.50)" when ds is "$ ".
            beginpos = beginpos - 4
            x = endpos - beginpos
            While beginpos > 0
                rawnumber = Microsoft.VisualBasic.Left(rawnumber, beginpos) & "," & Microsoft.VisualBasic.Right(rawnumber, x)
                endpos = endpos + 1
                beginpos = beginpos - 3
                x = endpos - beginpos
            End While
            ' FormatNumber rounds to two decimals, which trims inputs that had more.
            rawnumber = FormatNumber(rawnumber, 2)
            If zz = 0 Then rawnumber = ds & rawnumber Else rawnumber = "(" & ds & rawnumber & ")"
            zz = 0
            Return rawnumber
        End With
    End Function

    ''' <summary>
    ''' Each currency item sets only the ds prefix, which money adds to the results it formats
    ''' afterwards.
    ''' </summary>
    Private Sub USAdollar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles USAdollar.Click
        ds = "$ "

    End Sub

    Private Sub EuropeanEuro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EuropeanEuro.Click
        ds = "€ "
    End Sub

    Private Sub ChineseYuan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChineseYuan.Click
        ds = "¥ "
    End Sub

    Private Sub BritishPound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BritishPound.Click
        ds = "£ "
    End Sub

    Private Sub Japan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Japan.Click
        ds = "¥ "
    End Sub

    ''' <summary>
    ''' An empty prefix keeps the grouping and decimals but shows no symbol.
    ''' </summary>
    Private Sub nonCurrency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nonCurrency.Click
        ds = ""
    End Sub

    Private Sub BrazilianDollar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrazilianDollar.Click
        ds = "R$"
    End Sub

    Private Sub IndianRupees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndianRupees.Click
        ds = "Rs"
    End Sub
End Class
