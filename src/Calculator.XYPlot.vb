' Plots X-Y data as red axes, a joined line and black dots on PTgraphics, mapping values into
' pixels up to 386 across and 150 down, and saves the drawing as JPEG. DisplayData_Click does the
' drawing: it calls SelectAxes, which calls axes to set the pixel origin Xcorr and Ycorr, then
' maps each point through fixxX and fixxY using the shared xmin, xmax, ymin, ymax, Xrange and
' Yrange. Points come either from a two-column text file or from the Xpoint and Ypoint arrays that
' displayXYinput fills. displayXYinput sets skipload to 1 so the redraw reads the arrays instead
' of asking for a file. placePOINT reuses the origin and ranges of the last plot, so it belongs
' after one has been drawn.
Option Strict Off
Option Explicit On 

Imports System.Drawing.Imaging
Imports System.Math

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed as the font to every DrawString below; as an Object under Option Strict Off it is
    ''' bound at run time.
    ''' </summary>
    Dim PTtext As Object
    ''' <summary>
    ''' Writes the picture twice: to the chosen name with .jpg appended, and to LastImage.jpg in the
    ''' current working directory, replacing any earlier copy there. Cancelling the dialog does
    ''' nothing, and any exception in the Try block is logged as not saved.
    ''' </summary>
    Private Sub SaveImageAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveImageAs.Click
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim imagefile As String
            imagefile = SaveFileDialog1.FileName
            Try
                GRbox.Image.Save(imagefile & ".jpg", ImageFormat)
                GRbox.Image.Save("LastImage.jpg", ImageFormat)
                imagefile = getfileonly(SaveFileDialog1.FileName)
                liste("Image File: " & imagefile & ".jpg")
                liste("Image saved.")
            Catch exc As Exception
                liste("Image NOT saved.")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Picks a layout from the signs of the range ends; the nine tests cover disjoint cases, so at
    ''' most one axes call runs. A range such as xMIN &lt; 0, xMAX &lt;= 0, yMIN = 0 matches none,
    ''' which leaves no axes drawn and Xcorr and Ycorr as they were.
    ''' </summary>
    Public Sub SelectAxes(ByVal xMIN, ByVal yMIN, ByVal xMAX, ByVal yMAX)
        If xMIN < 0 And yMIN < 0 And xMAX > 0 And yMAX > 0 Then
            axes("centerall")
        End If
        If xMIN >= 0 And yMIN >= 0 And xMAX > 0 And yMAX > 0 Then
            axes("firstquad")
        End If
        If xMIN < 0 And yMIN > 0 And xMAX <= 0 And yMAX >= 0 Then
            axes("secondquad")
        End If
        If xMIN < 0 And yMIN < 0 And xMAX <= 0 And yMAX <= 0 Then
            axes("thirdquad")
        End If
        If xMIN >= 0 And yMIN < 0 And xMAX > 0 And yMAX <= 0 Then
            axes("forthquad")
        End If
        If xMIN < 0 And yMIN >= 0 And xMAX > 0 And yMAX > 0 Then
            axes("centerY")
        End If
        If xMIN < 0 And yMIN < 0 And xMAX > 0 And yMAX <= 0 Then
            axes("centerYneg")
        End If
        If xMIN >= 0 And yMIN < 0 And xMAX > 0 And yMAX > 0 Then
            axes("centerX")
        End If
        If xMIN < 0 And yMIN < 0 And xMAX <= 0 And yMAX > 0 Then
            axes("centerXneg")
        End If
    End Sub
    ''' <summary>
    ''' Draws two red lines and stores their crossing as the pixel origin Xcorr, Ycorr that fixxX
    ''' and fixxY measure from. An unrecognised type still sets chosenaxes but draws nothing and
    ''' leaves the origin unchanged.
    ''' </summary>
    Public Sub axes(ByVal [type] As Object)
        Dim rpen As New Pen(Color.Red, 1)
        chosenaxes = [type]
        Select Case [type]
            Case "centerboth", "centerall", "center"
                PTgraphics.DrawLine(rpen, 193, 1, 193, 150)
                PTgraphics.DrawLine(rpen, 1, 75, 386, 75)
                Xcorr = 193
                Ycorr = 75
            Case "centerY", "centery"
                PTgraphics.DrawLine(rpen, 193, 1, 193, 140)
                PTgraphics.DrawLine(rpen, 1, 140, 386, 140)
                Xcorr = 193
                Ycorr = 140
            Case "centerYneg"
                PTgraphics.DrawLine(rpen, 193, 1, 193, 150)
                PTgraphics.DrawLine(rpen, 1, 5, 386, 5)
                Xcorr = 193
                Ycorr = 5
            Case "centerX", "centerx"
                PTgraphics.DrawLine(rpen, 5, 1, 5, 150)
                PTgraphics.DrawLine(rpen, 1, 75, 386, 75)
                Xcorr = 5
                Ycorr = 75
            Case "centerXneg"
                PTgraphics.DrawLine(rpen, 376, 1, 376, 150)
                PTgraphics.DrawLine(rpen, 1, 75, 386, 75)
                Xcorr = 376
                Ycorr = 75
            Case "firstquad"
                PTgraphics.DrawLine(rpen, 2, 1, 2, 140)
                PTgraphics.DrawLine(rpen, 2, 140, 386, 140)
                Xcorr = 2
                Ycorr = 140
            Case "secondquad"
                PTgraphics.DrawLine(rpen, 376, 1, 376, 150)
                PTgraphics.DrawLine(rpen, 1, 140, 386, 140)
                Xcorr = 376
                Ycorr = 140
            Case "thirdquad"
                PTgraphics.DrawLine(rpen, 1, 5, 386, 5)
                PTgraphics.DrawLine(rpen, 376, 1, 376, 150)
                Xcorr = 376
                Ycorr = 5
            Case "forthquad"
                PTgraphics.DrawLine(rpen, 5, 1, 5, 150)
                PTgraphics.DrawLine(rpen, 1, 10, 386, 10)
                Xcorr = 5
                Ycorr = 10
        End Select
        rpen.Dispose()
    End Sub
    ''' <summary>
    ''' Shifts a horizontal pixel offset so that zero falls on the vertical axis at Xcorr.
    ''' </summary>
    Public Function fixxX(ByVal x) As Object
        x = Xcorr + x
        fixxX = x
    End Function
    ''' <summary>
    ''' Screen y grows downward, so the offset is subtracted: with Ycorr 140, an offset of 40 lands
    ''' at pixel row 100.
    ''' </summary>
    Public Function fixxY(ByVal y) As Object
        y = Ycorr - y
        fixxY = y
    End Function
    ''' <summary>
    ''' Adds one point and redraws the whole plot from the arrays once there is something to scale.
    ''' </summary>
    Public Sub displayXYinput(ByVal xstring, ByVal ystring)
        ' CDbl raises an error on text that is not a number, before any shared state changes.
        xvalue = CDbl(xstring)
        yvalue = CDbl(ystring)
        If xvalue > xmax Then xmax = xvalue
        If xvalue < xmin Then xmin = xvalue
        If yvalue > ymax Then ymax = yvalue
        If yvalue < ymin Then ymin = yvalue
        elements += 1
        ' The arrays are written at index elements after the increment. Their bound doubles
        ' until it passes the count, which other plots also advance, so that write stays
        ' inside the arrays.
        If elements >= check2 Then
            Do While elements >= check2 : check2 *= 2 : Loop
            ReDim Preserve Ypoint(check2), Xpoint(check2)
        End If
        Xpoint(elements) = xvalue
        Ypoint(elements) = yvalue
        ' Both ranges must be nonzero because the redraw divides by Xrange and Yrange.
        If ymax <> ymin And xmax <> xmin Then
            skipload = 1
            PTgraphics.Clear(Color.White)
            ' With skipload at 1 the handler plots the stored arrays and then puts skipload back
            ' to 0.
            DisplayData_Click(nosender, noargs)
        End If
    End Sub
    ''' <summary>
    ''' With skipload 0 it reads the chosen file twice, once to find the ranges and count the points
    ''' and once to draw them; otherwise it plots Xpoint and Ypoint. In both cases it then draws
    ''' axis ticks, labels and zero markers.
    ''' </summary>
    Private Sub DisplayData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayData.Click
        Dim tickx, tox, fromx, toy, fromy As Single
        Dim rpen As New Pen(Color.Red, 1)
        Dim redbrush = New SolidBrush(Color.Red)
        Dim blackbrush = New SolidBrush(Color.Black)
        Dim line_count, count, count2, ok As Short
        Dim answerstring As String
        Dim x, y As Single
        Dim labelvalue As Double
        Dim xtic, ytic As Double
        Dim position, zero As Single
        Dim string1 As String
        Dim dataline As String
        Dim aa() As Integer
        fromx = 0
        fromy = 0
        If skipload = 0 Then
            ' This handler covers the first pass. It is switched off after it and on again before
            ' the file is reopened for the second pass.
            On Error GoTo datafile
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
                answerstring = getfileonly(OpenFileDialog1.FileName)
                liste("Dataset shown as XY plot.")
                liste("File: " & answerstring)
                Do While Not EOF(1)
                    Input(1, dataline)
                    dataline = Trim(dataline)
                    findposition = 0
                    findposition = findpos2(dataline, " ")
                    If findposition = 0 Then findposition = findpos2(dataline, ControlChars.Tab)
                    If findposition <> 0 Then
                        line_count = Len(dataline)
                        xvalue = CDbl(Trim(Strings.Left(dataline, findposition - 1)))
                        yvalue = CDbl(Trim(Strings.Right(dataline, line_count - findposition)))
                    End If
                    ' The extremes only widen here; they start from whatever xmin, xmax, ymin and
                    ' ymax already hold.
                    If xvalue > xmax Then xmax = xvalue
                    If xvalue < xmin Then xmin = xvalue
                    If yvalue > ymax Then ymax = yvalue
                    If yvalue < ymin Then ymin = yvalue
                    elements += 1
                Loop
                ReDim aa(0)
                aa(0) = 1
                ' FileClose accepts an array of file numbers, so this closes file 1 only.
                FileClose(aa)
                On Error GoTo 0
            Else
                liste("No dataset selected.")
                ' Cancelling closes every open file and leaves the plot untouched.
                FileClose()
                Exit Sub
            End If
            Xrange = xmax - xmin
            Yrange = ymax - ymin
            ' The arguments are constants, so this always selects firstquad, giving Xcorr 2 and
            ' Ycorr 140.
            SelectAxes(10, 20, 30, 40)
            ok = 0
            On Error GoTo datafile
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
            Do While Not EOF(1)
                Input(1, dataline)
                dataline = Trim(dataline)
                findposition = 0
                findposition = findpos2(dataline, " ")
                If findposition = 0 Then findposition = findpos2(dataline, ControlChars.Tab)
                ' As in the first pass, a line with neither separator keeps the previous values.
                If findposition <> 0 Then
                    line_count = Len(dataline)
                    xvalue = CDbl(Trim(Strings.Left(dataline, findposition - 1)))
                    yvalue = CDbl(Trim(Strings.Right(dataline, line_count - findposition)))
                End If
                If ok = 0 Then
                    ok = 1
                    ' With Xcorr 2, xmin 0 and Xrange 10, x = 5 maps to 2 + 384 × 0.5 = 194; ymin
                    ' maps to row Ycorr and ymax to row 0.
                    fromx = fixxX((386 - Xcorr) * (xvalue - xmin) / (Xrange))
                    fromy = fixxY(Ycorr * (yvalue - ymin) / (Yrange))
                    ' Only the starting point is clamped; later points pass unclamped into tox and
                    ' toy.
                    If fromx < 0 Then
                        fromx = -1
                    End If
                    If fromx > 388 Then
                        fromx = 388
                    End If
                End If
                tox = fixxX((386 - Xcorr) * (xvalue - xmin) / (Xrange))
                toy = fixxY(Ycorr * (yvalue - ymin) / (Yrange))
                Call newiXnewiYinrange()
                ' On the first point from and to are equal, so the first segment has no length.
                PTgraphics.DrawLine(PTtool2, fromx, fromy, tox, toy)
                ' Dots are drawn for small sets, under 30 points, or when the operation or NOline
                ' setting asks for points instead of a line.
                If elements < 30 Or operation = "reg" Or NOline = 1 Then
                    PTgraphics.FillEllipse(blackbrush, tox - 3, toy - 3, 6, 6)
                End If
                fromx = tox
                fromy = toy
            Loop
        Else
            Xrange = xmax - xmin
            Yrange = ymax - ymin
            SelectAxes(10, 20, 30, 40)
            ok = 0
            ' Index 0 is skipped because displayXYinput stores its first point at index 1.
            For i = 1 To elements
                xvalue = Xpoint(i)
                yvalue = Ypoint(i)
                If ok = 0 Then
                    ok = 1
                    fromx = fixxX((386 - Xcorr) * (xvalue - xmin) / (Xrange))
                    fromy = fixxY(Ycorr * (yvalue - ymin) / (Yrange))
                    If fromx < 0 Then
                        fromx = -1
                    End If
                    If fromx > 388 Then
                        fromx = 388
                    End If
                End If
                tox = fixxX((386 - Xcorr) * (xvalue - xmin) / (Xrange))
                toy = fixxY(Ycorr * (yvalue - ymin) / (Yrange))
                Call newiXnewiYinrange()
                ' Here, unlike the file path, the joining line is left out whenever points alone
                ' are wanted.
                If operation = "reg" Or NOline = 1 Then
                Else
                    PTgraphics.DrawLine(PTtool2, fromx, fromy, tox, toy)
                End If
                If elements < 30 Or operation = "reg" Or NOline = 1 Then
                    PTgraphics.FillEllipse(blackbrush, tox - 3, toy - 3, 6, 6)
                End If
                fromx = tox
                fromy = toy
            Next
        End If
        'DRAW x axis
        fromy = Ycorr
        'tic marks
        toy = Ycorr - 6
        ' Five tick gaps span the part of the axis right of Xcorr; with Xcorr 2 the raw gap is 384
        ' / 5 = 76.8 pixels.
        xtic = Val((processnumber1(Str((386 - Xcorr) / 5))))
        For tickx = Xcorr To 390 Step xtic
            ' Each tick is mirrored about Xcorr; with Xcorr 2 these mirrored ticks fall at
            ' negative x.
            position = Xcorr - (tickx - Xcorr)
            PTgraphics.DrawLine(rpen, tickx, fromy, tickx, toy)
            PTgraphics.DrawLine(rpen, position, fromy, position, toy)
            ' Inverts the mapping. With tickx = Xcorr + 76.8, xmin 0 and Xrange 10, the label is 2.
            labelvalue = processnumber1((Str((((tickx - Xcorr) * Xrange / (386 - Xcorr)) + xmin))))
            If labelvalue <> 0 Then
                ' count starts at 0 and advances with tickx, so this x matches tickx.
                PTgraphics.DrawString(Trim(Str(labelvalue)), PTtext, redbrush, Xcorr + count * xtic - 11, fromy + 1)
                ' The mirrored tick is labelled with the negated value.
                PTgraphics.DrawString(Trim(Str(-1 * labelvalue)), PTtext, redbrush, position - 11, fromy + 1)
            Else
            End If
            count = count + 1
        Next
        If xmin < 0 And xmax > 0 Then
            ' Marks x = 0 when it lies inside the range but not within 5% of xmin. With xmin −2,
            ' xmax 8 and Xcorr 2, zero sits at 2 + 2 × 384 / 10 = 78.8.
            If Abs(xmin) > 0.05 * (Xrange) Then
                zero = fixxX(Abs(xmin) * (386 - Xcorr) / Xrange)
                PTgraphics.DrawLine(rpen, zero, Ycorr, zero, Ycorr - 12)
                PTgraphics.DrawString("0", PTtext, redbrush, zero - 5, Ycorr - 24)
            End If
        End If
        'DRAW y axis
        tox = -1
        fromx = 2
        ' The step is negative, so the loop walks upward from Ycorr to row 0; with Ycorr 140 the
        ' inner ticks sit at rows 112, 84, 56 and 28.
        ytic = -1 * Ycorr / 5
        For i = Ycorr To 0 Step ytic
            If i <> Ycorr And i <> 0 Then
                ' Each tick runs from Xcorr − 2 to Xcorr + 3 pixels.
                PTgraphics.DrawLine(rpen, Xcorr + tox - 1, i, Xcorr + fromx + 1, i)
                ' Inverts the mapping: with Ycorr 140 and i = 112 the label is ymin plus 0.2 of
                ' Yrange.
                labelvalue = Val(processnumber1((Str(((Ycorr - i) / Ycorr * Yrange) + ymin))))
                If Xcorr = 376 Then
                    PTgraphics.DrawString(Trim(Str(labelvalue)), PTtext, redbrush, tox - 28, i - 6)
                Else
                    PTgraphics.DrawString(Trim(Str(labelvalue)), PTtext, redbrush, Xcorr + tox + 4, i - 6)
                End If
            End If
        Next
        fromy = 0
        If ymin < 0 And ymax > 0 Then
            If Abs(ymin) > 0.05 * (Yrange) Then
                fromy = fixxY(Abs(ymin) * (Ycorr) / Yrange)
                PTgraphics.DrawLine(rpen, Xcorr, fromy, Xcorr + 18, fromy)
                PTgraphics.DrawString("0", PTtext, redbrush, Xcorr + 20, fromy - 6)
            End If
        End If
        GRbox.Refresh()
        If skipload = 0 Then
            ReDim aa(0)
            aa(0) = 1
            FileClose(aa)
        Else
            ' Resetting the flag makes the next button click ask for a file again.
            skipload = 0
        End If
        rpen.Dispose() : redbrush.Dispose() : blackbrush.Dispose()
        Exit Sub
' In the file path, any runtime error after On Error GoTo, including one while drawing the axes,
' comes here and every open file is closed.
datafile:
        Display.Text = "Bad Data File."
        FileClose()
    End Sub
    ''' <summary>
    ''' Maps one point with the origin and ranges left by the last plot, stores it in newix and
    ''' newiy, and draws a 6-pixel green dot centred on it.
    ''' </summary>
    Public Sub placePOINT(ByVal pointx, ByVal pointy)
        Dim blueishbrush = New SolidBrush(Color.Green)
        newiy = fixxY(Ycorr * (pointy - ymin) / (Yrange))
        newix = fixxX((386 - Xcorr) * (pointx - xmin) / (Xrange))
        newiXnewiYinrange()
        PTgraphics.FillEllipse(blueishbrush, newix - 3, newiy - 3, 6, 6)
        GRbox.Refresh()
        blueishbrush.Dispose()
    End Sub
End Class
