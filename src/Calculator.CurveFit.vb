Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs as a state machine across several calls. The first call (lockouta 0) lists the
    ''' parameters and prompts for the first one. Later calls store each value (fitstep 1) and the
    ''' iteration count (fitstep 3). The call that takes the weight exponent, and any call after it,
    ''' reads the data file and runs the fit.
    ''' </summary>
    Sub sumofsquares()
        '*!*    "SUM OF SQUARES"

        'dataX and dataY contain original data points
        'arraysize is the upper bound of dataX and dataY
        Dim arraysize As Short = 5
        'paramvalue is temporary storage prior to fixing the significant figures for a particular param
        'SOS is an array that stores the sum of squares for each param change
        'oldSOS is an array that stores the previous SOS for every param change
        'finalparamvalue is an array that matches the value for each parameter every time it is incremented
        'paramvaluehold stores the incremental value of the param
        'oldparamvalue is the parameter value compared against
        Dim n, dl, findphase, totaldataline, z, zx, aau, counter2, dataincrement As Integer
        Dim inputfromfile, fitvalue, fileonly, maxerror, hours, minutes, seconds As String
        Dim h, average, previoussos, sumof, totalxy, sumofsquaror, stderror As Single
        Dim ermulitplier, allowconvergence As Single

        'sumofsquares ------------------------------------------------------------------------------------
        ReDim dataX(arraysize)
        ReDim dataY(arraysize)

        Dim arrdataX(25) As Single
        Dim arrdataY(25) As Single
        unlock = 1

        'initiates the regression
        If lockouta = 0 Then

            lockouta = 1
            ' A new fit sizes its arrays again for its own parameters.
            soslock = 0
            dl = 0
            'If function is user-defined then ...
            If myfunction = "" Then
                liste("Fit Data to User Function:")
                liste(fulldisplay)
                ' Kept so the equation is not printed a second time when the fit starts.
                fulldisplaycarryover = fulldisplay
            End If
            'string equationstring is grabbed (stage 1 of regression)
            grabequation()
            dl = Len(equationstring)
            equationstringhold = equationstring

            'Parameters are isolated
            paramlist = ""
            Dim alphapa, scout As Short
            'paramlist is a string that contains parameter names
            At: alphapa = 1

            ' Each of the first 25 characters of alphabet is looked for in the equation. paramlist
            ' therefore follows alphabet order, not order of appearance.
            Again: paramlist2 = paramlist
                For scout = 1 To dl
                    If Mid(alphabet, alphapa, 1) = Mid(equationstring, scout, 1) Then
                        paramlist = paramlist & Mid(alphabet, alphapa, 1)
                        ' Ending the scan at the first match keeps a letter used several times
                        ' from being added twice.
                        scout = dl
                    End If
                Next scout
                alphapa = alphapa + 1
            If alphapa <= 25 Then GoTo Again

            'totalparams is the total number of parameters
            totalparams = Len(paramlist)

            'Prompt inputs for each parameter
            iii = 1
            fitstep = 1
            Display.Text = "Input " + Mid(paramlist, iii, 1)
            operationexecute = 1
            decimalcount = 0

        Else 'not(lockouta=0)

            ' soslock keeps these arrays from being recreated, and so cleared, on later calls.
            If soslock = 0 Then
                n = totalparams
                ' At least 9, because linefromdata always receives paramvalue(1) to paramvalue(9)
                ' and lorentzian3 reads nine; a user equation may name more.
                ReDim paramvalue(Math.Max(n, 9))
                ReDim oldparamvalue(n)
                ReDim SOS(n)
                ReDim oldSOS(n)
                ReDim finalparamvalue(n)
                ReDim paramvaluehold(n)
                soslock = 1
            End If

            If fitstep = 1 Then
                paramvalue(iii) = ""

                ' A non-numeric entry leaves the value empty, and it becomes "1" when the fit
                ' starts.
                If IsNumeric(Display.Text) Then

                    paramvalue(iii) = Display.Text
                    operationexecute = 1
                    decimalcount = 0

                End If

                iii = iii + 1

                'If all parameters have some value then ...
                If iii > totalparams Then

                    'Prompt input for number of iterations and weight exponent
                    Display.Text = "Iteration(" + CStr(converge) + ")"
                    fitstep = 3

                Else 'iii <= totalparams

                    Display.Text = "Input " + Mid(paramlist, iii, 1)
                    operationexecute = 1
                    decimalcount = 0

                End If

            Else 'Not fitstep = 1 

                If fitstep = 3 Then

                    If IsNumeric(Display.Text) Then

                        converge = CInt(Display.Text)
                        operationexecute = 1
                        decimalcount = 0

                    End If

                    ' Advances even on a non-numeric entry, keeping the previous converge.
                    fitstep = 5
                    Display.Text = "Wght Exp (" + CStr(weightexp) + ") "

                Else

                    If fitstep = 5 Then

                        If IsNumeric(Display.Text) Then

                            weightexp = CShort(Display.Text)
                            operationexecute = 1
                            decimalcount = 0

                        End If

                        ' There is no Else here, so the weight-exponent call falls through and
                        ' starts the fit at once.
                        fitstep = 7

                    End If

                    'unlocks mod input
                    unlock = 0

                    'If Function is user-defined
                    If myfunction = "" Then
                        If fulldisplaycarryover <> equationstring Then
                            liste(equationstring)
                        End If

                    Else
                        Select Case myfunction
                            Case "quadratic"

                        End Select

                    End If

                    liste("Inital Values:")
                    Dim count As Integer
                    count = 0

                    'If no value is input for any param then set value to 1
                    For iii = 1 To totalparams

                        'If no parameter has a value then set value to 1.
                        If paramvalue(iii) = "" Then paramvalue(iii) = "1" Else paramvaluehold(iii) = 5 : count = count + 1
                        liste("  " + Mid(paramlist, iii, 1) + " =   " + paramvalue(iii))

                    Next iii

                    'If paramvaluehold(iii)<>0 then it is set to the square of the number of params without input. It is the incremental of each param adjust
                    For iii = 1 To totalparams
                        ' Only parameters given a value have a nonzero hold. Each becomes the
                        ' square of the number left blank, so 4 parameters with 1 entered give 9,
                        ' and all entered give 0.
                        If paramvaluehold(iii) <> 0 Then
                            paramvaluehold(iii) = (totalparams - count) ^ 2
                        End If

                    Next iii

                    'liste iterations chosen
                    liste("Iterations chosen= " + CStr(converge))
                    'liste weight exponent
                    liste("weight exponent= " + CStr(weightexp))
                    findphase = 0
                    k = 1
                    totalxy = 0
                    sumofsquaror = 0

                    'This is the file dialog box to bring up
                    If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

                        ' A read that fails, such as one past the end of an empty file, ends at
                        ' readerror, which closes the file.
                        On Error GoTo readerror
                        FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)

                        'findposition contains the position of the data separator
                        Input(1, inputfromfile)
                        ' The first line decides the separator: a space, else a tab (findphase 1),
                        ' else neither. That choice holds for every line.
                        findposition = findpos2(Trim(inputfromfile), " ")

                        'if there is no space separator then look for a tab
                        If findposition = 0 Then
                            findposition = findpos2(inputfromfile, ControlChars.Tab)
                            findphase = 1
                        End If

                        FileClose(1)

                        ' Reopened so that the first line, read only to find the separator, is
                        ' read again as data.
                        FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input) 'reloads file

                        While Not EOF(1)

                            'If data separator is correct then...
                            If findposition <> 0 Then

                                Input(1, inputfromfile)

                                If findphase = 0 Then
                                    ' A line lacking the first line's separator ends the read with
                                    ' "Bad data file."
                                    findposition = findpos2(inputfromfile, " ")

                                Else 'findphase<>0
                                    findposition = findpos2(inputfromfile, ControlChars.Tab)

                                End If

                                'If data separator is not correct then ...
                                If findposition = 0 Then
                                    Display.Text = "Bad data file."
                                    FileClose(1)
                                    Exit Sub
                                End If

                                inputfromfile = Trim(inputfromfile)
                                ' For "3 7.5" the separator is at 2 and dl is 5, so x is the 1
                                ' character to its left and y the 3 to its right.
                                dl = Len(inputfromfile)

                                'First(x) piece of data is put into dataX to the left of data separator
                                dataX(k) = Trim(VB.Left(inputfromfile, findposition - 1))

                                'Second(y) piece of data is put into dataY to the right of data separator
                                dataY(k) = Trim(VB.Right(inputfromfile, dl - findposition))

                                NOline = 1

                            Else 'If there is no data separator then ...

                                ' With no space or tab on the first line, x and y are read as two
                                ' delimited fields, such as a comma-separated pair.
                                Input(1, dataX(k))
                                Input(1, dataY(k))
                                NOline = 1

                            End If

                            If IsNumeric(dataX(k)) And IsNumeric(dataY(k)) Then
                            Else
                                Display.Text = "bad data k=" + CStr(k)
                                FileClose(1)
                                Exit Sub
                            End If
                            displayXYinput(dataX(k), dataY(k))
                            totalxy = totalxy + Val(dataY(k))

                            ' The log functions refuse an x of 0 or below; exponen refuses only a
                            ' negative y, so a y of 0 passes.
                            If CDbl(dataX(k)) <= 0 And (myfunction = "natlog" Or myfunction = "logbase10") Then Display.Text = "Xval<=0 k=" + CStr(k) : FileClose(1) : Exit Sub
                            If CDbl(dataY(k)) < 0 And myfunction = "exponen" Then Display.Text = "Yval<0 k=" + CStr(k) : FileClose(1) : Exit Sub
                            ' k is the next free slot, starting at 1. The bound starts at 5 and
                            ' doubles when full: 5, 10, 20.
                            k = k + 1
                            If k > arraysize Then

                                arraysize = arraysize * 2
                                ReDim Preserve dataX(arraysize)
                                ReDim Preserve dataY(arraysize)
                            End If

                        End While

                        FileClose(1)
                        On Error GoTo 0
                        fileonly = getfileonly(OpenFileDialog1.FileName)
                        liste("File: " + fileonly)

                    Else

                        liste("   No File Requested.")
                        liste(" ")
                        clear_Click(nosender, noargs)

                        Exit Sub

                    End If

                    ' k is one past the last point, so an empty file gives 0 points.
                    totaldataline = k - 1
                    Dim aaaaa As Integer = 1
                    '*!*	Incrementor variable
                    Dim counti As Integer = 1
                    'factor that reverses and shrinks the step when the sum of squares grows
                    Dim stepfactor As Single = -0.495
                    ' The first step is twice the current value of parameter 1, so a value of 3
                    ' gives h = 6.
                    h = (2 * Val(paramvalue(counti)))
                    cycle1 = 0

                    ' Built-in functions get a tighter band (0.1% rather than 1%) but need fewer
                    ' stable settles (more than 5 rather than more than 10).
                    If myfunction = "" Then ermulitplier = 0.99 Else ermulitplier = 0.999
                    If myfunction = "" Then allowconvergence = 1.01 Else allowconvergence = 1.001

                    ' Starting at 0 makes the first pass count as worse unless its sum is exactly
                    ' 0. The first move of each fit is therefore a reversed, shrunk step: a
                    ' starting value of 3 gives h = 6, then -2.97, so the parameter becomes 0.03
                    ' before trimming.
                    previoussos = 0
                    sumof = 0
                    maxerror = Decimalplaces.Text

                    liste("total data points= " + CStr(totaldataline))
                    'liste decimal places
                    liste("decimal places= " + maxerror)

                    'begin looking for convergence
                    Dim timehold As Single = VB.Timer()
                    counti = CInt(checkthehold(counti))

                    While aaaaa <> 0 'First level loop converge

                        previoussos = sumof
                        sumof = 0
                        For i = 1 To totalparams

                            equationstring = insertparameter(equationstring, Mid(paramlist, i, 1), paramvalue(i))

                        Next i

                        'place values in parameters.
                        eqnwparams = equationstring

                        'Second level loop
                        k = 0
                        dataincrement = 1
                        For counter2 = 1 To totaldataline Step dataincrement 'Second level loop incrementation
                            'data point. point the new x value into the equation and figure new y

                            If myfunction = "" Then
                                ' Each point inserts x into a fresh parameter-filled copy.
                                ' Resetting to equationstringhold afterwards restores the letters
                                ' for the next pass.
                                equationstring = eqnwparams
                                equationstring = insertx(equationstring, dataX(counter2))
                                ' The expression goes in and the result comes back through
                                ' Display.Text, so nothing may change the display between these
                                ' steps.
                                Display.Text = equationstring
                                xpresent = 0
                                super = 1
                                skip = 1
                                runuserfunction(nosender, noargs)
                                skip = 0
                                super = 0
                                fitvalue = Display.Text

                            Else

                                ' Each built-in function reads a fixed number of parameters, from
                                ' 2 for line up to 9 for lorentzian3.
                                Select Case myfunction
                                    Case "sin"
                                        fitvalue = Str(sinvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(dataX(counter2))))
                                    Case "cos"
                                        fitvalue = Str(cosvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(dataX(counter2))))
                                    Case "power"
                                        fitvalue = Str(powervalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(dataX(counter2))))
                                    Case "exponen"
                                        fitvalue = Str(exponenvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(dataX(counter2))))
                                    Case "logbase10"
                                        fitvalue = Str(logvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(dataX(counter2))))
                                    Case "natlog"
                                        fitvalue = Str(natlogvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(dataX(counter2))))
                                    Case "line"
                                        fitvalue = Str(linevalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(dataX(counter2))))
                                    Case "quadratic"
                                        fitvalue = Str(parabolavalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(dataX(counter2))))
                                    Case "cubic"
                                        fitvalue = Str(cubicvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(dataX(counter2))))
                                    Case "quartic"
                                        fitvalue = Str(quarticvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(paramvalue(5)), CDbl(dataX(counter2))))
                                    Case "quintic"
                                        fitvalue = Str(quinticvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(paramvalue(5)), CDbl(paramvalue(6)), CDbl(dataX(counter2))))
                                    Case "hexic"
                                        fitvalue = Str(hexicvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(paramvalue(5)), CDbl(paramvalue(6)), CDbl(paramvalue(7)), CDbl(dataX(counter2))))
                                    Case "lorentzian1"
                                        fitvalue = Str(onelorentzianvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(dataX(counter2))))
                                    Case "lorentzian2"
                                        fitvalue = Str(twolorentzianvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(paramvalue(5)), CDbl(paramvalue(6)), CDbl(dataX(counter2))))
                                    Case "lorentzian3"
                                        fitvalue = Str(threelorentzianvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(paramvalue(4)), CDbl(paramvalue(5)), CDbl(paramvalue(6)), CDbl(paramvalue(7)), CDbl(paramvalue(8)), CDbl(paramvalue(9)), CDbl(dataX(counter2))))
                                    Case "gaussian"
                                        fitvalue = Str(gaussianvalue(CDbl(paramvalue(1)), CDbl(paramvalue(2)), CDbl(paramvalue(3)), CDbl(dataX(counter2))))
                                End Select
                            End If

                            ' Weighted squared error for one point, (y - fit)^2 / y^weightexp.
                            ' With y = 4, fit = 3 and weightexp 1 the term is 1/4 = 0.25, and
                            ' weightexp 0 leaves it unweighted. A y of 0 with a positive exponent
                            ' divides by zero, so such data fits only with exponent 0.
                            sumof = sumof + ((CDbl(dataY(counter2)) - CDbl(fitvalue)) ^ 2 / (CDbl(dataY(counter2)) ^ weightexp))
                            'return to original equation.
                            If myfunction = "" Then equationstring = equationstringhold

                        Next counter2 'exit second level loop

                        'takes care of truncation errors, we don't need all those significant figures.
                        processnumber(Str(sumof))
                        ' Trimming the sum lets nearly equal passes compare exactly equal. The Is
                        ' = branch, and so moving to the next parameter, depends on this.
                        sumof = CDbl(stump)

                        SOS(counti) = CStr(sumof)
                        oldSOS(counti) = CStr(previoussos)
                        arrdataY(counti) = 0

                        ' Only parameter counti moves in a pass. A worse sum reverses and shrinks
                        ' the step, and a better one repeats it. An equal one treats the parameter
                        ' as settled for now and moves on to the next.
                        Select Case sumof
                            Case Is > previoussos
                                ' The factor -0.495 reverses direction and slightly more than
                                ' halves the size, so 6 becomes -2.97, then about 1.47.
                                h = h * stepfactor

                                'New paramvalue.
                                'change value of parameter.
                                paramvalue(counti) = Trim(Str(Val(paramvalue(counti)) + h))
                                processnumber(paramvalue(counti))
                                paramvalue(counti) = Trim(stump)

                            Case Is < previoussos
                                'change value of parameter.
                                paramvalue(counti) = Trim(Str(Val(paramvalue(counti)) + h))

                                'New paramvalue.
                                processnumber(paramvalue(counti))
                                paramvalue(counti) = Trim(stump)
                            Case Is = previoussos
                                processnumber(paramvalue(counti))
                                paramvalue(counti) = Trim(stump)
                                ' Stability is counted only when no parameter was given a value,
                                ' or once cycle1 exceeds (totalparams - count)^2. With 4
                                ' parameters and 1 entered, counting starts when cycle1 reaches
                                ' 10.
                                If count = 0 Or cycle1 > (totalparams - count) ^ 2 Then
                                    ' A settle counts as stable when the new value lies between
                                    ' ermulitplier and allowconvergence times the old one. For a
                                    ' user function and an old value of 2, that is 1.98 to 2.02.
                                    If (ermulitplier * Val(oldparamvalue(counti))) <= Val(paramvalue(counti)) And Val(paramvalue(counti)) <= (allowconvergence * Val(oldparamvalue(counti))) Then finalparamvalue(counti) = finalparamvalue(counti) + 1
                                    ' The same band for a negative old value, where the bounds
                                    ' swap order: an old value of -2 gives -2.02 to -1.98.
                                    If (ermulitplier * Val(oldparamvalue(counti))) >= Val(paramvalue(counti)) And Val(paramvalue(counti)) >= (allowconvergence * Val(oldparamvalue(counti))) Then finalparamvalue(counti) = finalparamvalue(counti) + 1
                                End If

                                ' Stored after the comparison, so the next settle of this
                                ' parameter is measured against this one.
                                oldparamvalue(counti) = paramvalue(counti)

                                'resets counter.
                                If counti = totalparams Then
                                    zx = 0
                                    For iii = 1 To totalparams
                                        'check to see if max precision is reached.
                                        If myfunction = "" Then z = 10 Else z = 5
                                        ' finalparamvalue is never reset during the fit, so the
                                        ' settles counted here need not be consecutive.
                                        If finalparamvalue(iii) > (z) Then zx = zx + 1
                                    Next iii
                                    ' The fit stops when every parameter is done or when cycle1
                                    ' reaches the iteration count. cycle1 rises by 1 per full
                                    ' round from 0, so the equality test is reached.
                                    If zx = totalparams Or cycle1 = converge Then

                                        'liste and display results and elapsed time.
                                        'print output
                                        liste("----------")
                                        If zx = totalparams Then liste("   " + "CONVERGENCE")
                                        liste("Iterations= " + CStr(cycle1))
                                        'parameter values.
                                        For iii = 1 To totalparams
                                            'display parameter values.
                                            liste(Mid(paramlist, iii, 1) + " =   " + paramvalue(iii))

                                        Next iii
                                        'sum of squared error.
                                        liste("sos.= " + CStr(sumof))
                                        myfunction1 = myfunction
                                        linefromdata(paramvalue(1), paramvalue(2), paramvalue(3), paramvalue(4), paramvalue(5), paramvalue(6), paramvalue(7), paramvalue(8), paramvalue(9))

                                        ' sqrt(sos / (points - parameters)): sos 8 with 10 points
                                        ' and 2 parameters gives 1.
                                        stderror = (sumof / (totaldataline - totalparams)) ^ 0.5

                                        'Limit decimal places to decimalPlaces.Text
                                        processnumber(Str(stderror))

                                        'std err.
                                        liste("std.err.= " + stump)

                                        'average
                                        average = CSng(totalxy / totaldataline)
                                        ' Spread of y about its mean, unweighted. sumof carries
                                        ' the weight, so the coefficient of determination has its
                                        ' usual meaning only with weightexp 0.
                                        For aau = 1 To totaldataline
                                            sumofsquaror = sumofsquaror + (Val(dataY(aau)) - average) ^ 2
                                        Next aau

                                        'coefficient of determination
                                        stderror = 1 - sumof / sumofsquaror

                                        'Limit decimal places to decimalPlaces.Text
                                        processnumber(Str(stderror))

                                        ' 1 - sos / spread: sos 2 against a spread of 50 gives
                                        ' 0.96, and a correlation coefficient of 0.98.
                                        liste("coef.deter.= " + stump)

                                        'coeff of correlation
                                        stderror = stderror ^ 0.5

                                        'Limit decimal places to decimalPlaces.Text
                                        processnumber(Str(stderror))

                                        liste("corr.coef.= " + stump)

                                        'Elapsed time score
                                        Dim timeelapsed As Single = VB.Timer()

                                        ' 3725 s prints as 01:02:05. Under an hour, only minutes
                                        ' and seconds print, so 125 s shows as 02:05.
                                        hours = Trim(Str(Int((timeelapsed - timehold) / 3600)))

                                        If hours <> "0" Then

                                            If Len(hours) = 1 Then hours = "0" + hours
                                            minutes = Trim(Str(Int((timeelapsed - timehold - (CDbl(hours) * 3600)) / 60)))
                                            If Len(minutes) = 1 Then minutes = "0" + minutes

                                            seconds = Trim(Str(Int(timeelapsed - timehold - (CDbl(hours) * 3600) - (CDbl(minutes) * 60))))

                                            If Len(seconds) = 1 Then seconds = "0" + seconds
                                            'elapsed time = 00:00:00
                                            liste("elapsed time = " + hours + ":" + minutes + ":" + seconds)

                                        Else
                                            minutes = Trim(Str(Int((timeelapsed - timehold) / 60)))
                                            If Len(minutes) = 1 Then minutes = "0" + minutes
                                            seconds = Trim(Str(Int(timeelapsed - timehold - (CDbl(minutes) * 60))))
                                            If Len(seconds) = 1 Then seconds = "0" + seconds
                                            liste("elapsed time = " + minutes + ":" + seconds)

                                        End If

                                        liste(" ")
                                        Decimalplaces.Text = maxerror

                                        'Display the word "convergence"
                                        If zx = totalparams Then Display.Text = "convergence" Else Display.Text = "open"
                                        ' Clearing lockouta and myfunction makes the next call
                                        ' start a new user-function fit from the parameter prompt.
                                        lockouta = 0
                                        unlock = 0
                                        sumof = 0
                                        myfunction = ""
                                        Exit While

                                    End If

                                    'increment the counter.
                                    cycle1 = cycle1 + 1

                                    'return counter to start.
                                    counti = 1


                                Else 'Else (not counti = totalparams)

                                    counti = counti + 1

                                End If

                                counti = CInt(checkthehold(counti))
                                h = (2 * Val(paramvalue(counti)))
                                ' A zero step would leave the parameter fixed, so a zero value
                                ' starts with 0.1 instead. A value of 0.4 starts with 0.8.
                                If h = 0 Then h = 0.1
                                sumof = 0
                        End Select

                    End While ' loops until above condition is true

                End If 'fifth condition

            End If 'fourth condition

        End If
        Exit Sub
readerror:
        Display.Text = "Bad data file."
        FileClose(1)
    End Sub



End Class
