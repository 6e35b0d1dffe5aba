Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dataction is declared without a type, so it arrives as Object and is compared with string
    ''' literals in each Select Case. The same action string chooses a setup step before the file is
    ''' opened and a read step inside the loop, so a new action needs a Case in both places, and in
    ''' the header Select as well if it should log a title.
    ''' </summary>
    Private Sub filereader(ByVal dataction)

        ' The action is kept in dataactionhold as well, so other handlers can read it after this
        ' method returns.
        dataactionhold = dataction
        ' scrll and the first mean_Click call happen before the dialog is shown, so they take
        ' effect even when the user cancels.
        scrll = 6
        mean_Click(nosender, noargs)
        ' Only an OK result reads anything; a cancelled dialog goes to the Else branch near the
        ' end, which logs a message and clears.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Select Case dataction
                ' Regression setup logs the source and calls the regression handler once with
                ' whatever Display holds, before any file value exists; each value read later goes
                ' through the same handler again.
                Case "LReg"
                    liste("Data loaded from ")
                    ' fiile is a form field that holds the name returned by getfileonly; the
                    ' matrix branch later builds its output file names from it.
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    regression_Click(nosender, noargs)
                Case "MReg"
                    liste("Data loaded from ")
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    multipleregression_Click(nosender, noargs)

                ' Together with the call before the dialog, the statistics actions reach
                ' mean_Click a different number of times: add once, mean twice, var three times,
                ' stddev four, rms five, med six and mode seven. Before the file is read, nothing
                ' else sets them apart.
                Case "add" 'statistical data file assumed
                Case "mean" 'statistical data file assumed
                    mean_Click(nosender, noargs)
                Case "var" 'statistical data file assumed
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                Case "stddev" 'statistical data file assumed
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                Case "rms" 'statistical data file assumed
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                Case "med" 'statistical data file assumed
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                Case "mode" 'statistical data file assumed
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)
                    mean_Click(nosender, noargs)

                ' processequation works on the equation currently in Display, and the field
                ' finalfulldisplay is written back before runuserfunction runs once. The method
                ' stops without opening the file when xpresent and memoryX are both 0.
                Case "UDF"
                    processequation(Display.Text)
                    Display.Text = finalfulldisplay
                    runuserfunction(nosender, noargs)
                    If (xpresent = 0) And (memoryX = 0) Then
                        Display.Text = "No variable"
                        Exit Sub
                    End If
                ' UDF2 needs both xpresent and ypresent to be non-zero after the first run, or it
                ' stops with a message before the file is opened.
                Case "UDF2"
                    processequation(Display.Text)
                    Display.Text = finalfulldisplay
                    runuserfunction(nosender, noargs)
                    If (xpresent = 0) Or (ypresent = 0) Then
                        Display.Text = "X & Y needed."
                        Exit Sub
                    End If

                ' Grouped actions log only the file name, without the Data loaded from line, and
                ' then call the matching group handler once before reading.
                Case "GRmean"
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    Meangroup2_Click(nosender, noargs)
                Case "GRvar"
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    VarianceGroup2_Click(nosender, noargs)
                Case "GRstddev"
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    StdDevGroup2_Click(nosender, noargs)
                Case "GRrms"
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    RMSgroup2_Click(nosender, noargs)
                Case "GRmed"
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    mediangroup2_Click(nosender, noargs)
                Case "GRmode"
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)
                    modegroup2_Click(nosender, noargs)
                ' The matrix action needs no setup here; all of its work happens inside the read
                ' loop.
                Case "matrix"
            End Select

            ' findposition is a form field reused as a scratch index for separators and for the
            ' dot in file names, so it is reset before any parsing.
            findposition = 0
            Dim findposroll As Integer = 0
            Dim lengthoffile As Integer
            ' From here on, any runtime error jumps to Bad, including a failed FileOpen or a
            ' failed number conversion. Errors in the setup steps above are not covered by this
            ' handler.
            On Error GoTo Bad
            ' The file is opened as number 1. EOF and Input below use that number, and FileClose
            ' without arguments closes it.
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)

            ' The statistics title block is logged only after FileOpen succeeds, so a file that
            ' cannot be opened leaves no header. Regression and grouped actions logged their file
            ' name earlier, before the open.
            Select Case dataction
                Case "add", "mean", "var", "stddev", "rms", "med", "mode"
                    liste("Data loaded from ")
                    fiile = getfileonly(OpenFileDialog1.FileName)
                    liste("File: " & fiile)

                    Select Case dataction
                        Case "add"
                            liste("Summation")
                        Case "mean"
                            liste("Mean")
                        Case "var"
                            liste("Variance")
                        Case "stddev"
                            liste("Standard Deviation")
                        Case "rms"
                            liste("Root Mean Square")
                        Case "med"
                            liste("Median")
                        Case "mode"
                            liste("Mode")
                    End Select
                    liste("-------------")
                Case "GRmean", "GRvar", "GRstddev", "GRrms", "GRmed", "GRmode"
            End Select

            Dim inputline As String = ""
            ' Each pass reads one item for the data actions. The matrix action always leaves the
            ' method during its first pass. For an empty file, EOF is true at once, so the matrix
            ' is never processed.
            While Not EOF(1)
                Select Case dataction
                    Case "matrix"
                        ' The file is closed here because the matrix is read again by name through
                        ' reloadmatrix, and every path out of this branch uses Exit Sub and never
                        ' reaches the FileClose after the loop.
                        FileClose()

                        reloadmatrix(OpenFileDialog1.FileName, matrix)

                        fiile = getfileonly(OpenFileDialog1.FileName)
                        liste("File: " & fiile)
                        trace = 0
                        ' One loop does two jobs. trace sums matrix(i, i) over the first Mcols
                        ' indexes; for [[2, 1], [1, 3]] that is 2 + 3 = 5. invrse receives the
                        ' transpose, which is stored as the -TPOSE file. invrse is reused further
                        ' down for the inverse.
                        For iii = 1 To Mcols
                            trace = trace + CDbl(matrix(iii, iii))
                            For kkk = 1 To Mcols
                                invrse(iii, kkk) = matrix(kkk, iii)
                            Next kkk
                        Next iii
                        ' foundtext is a flag kept outside this method; when it is 1, the method
                        ' resets it and stops before listing or solving anything.
                        If foundtext = 1 Then
                            foundtext = 0
                            liste(" ")
                            Exit Sub
                        End If
                        liste(" ")

                        listmatrix(matrix)

                        ' The matrix is square, or has one more column than rows. Mcols = Mrows
                        ' + 1 means the last column holds the right-hand side, as the root check
                        ' below subtracts matrix(i, Mcols).
                        If (Mrows > Mcols) Or (Mrows < (Mcols - 1)) Then
                            ' For example, 3 rows by 4 columns passes the check, while 3 by 5 or 4
                            ' by 3 reaches this message.
                            liste("Matrix not square.")
                            liste("No results.")
                            Exit Sub
                        End If


                        ' Only the augmented form is pivoted before elimination. A plain
                        ' square matrix is eliminated without pivoting. The row swaps of the
                        ' whole elimination set the determinant's sign.
                        switches = 0
                        ' Elimination runs one step for each pivot row, kik = 1 to Mrows - 1.
                        ' GaussMatrixRow reports failure through the shared divbyzero flag, which
                        ' is reset before leaving so that the next run starts clean.
                        If Mcols = (Mrows + 1) Then
                            For kik = 1 To Mrows - 1
                                pivotmatrix(matrix, kik)
                                GaussMatrixRow(matrix, kik)
                                If divbyzero = 1 Then
                                    liste("No uppertriangular matrix.")
                                    divbyzero = 0
                                    Exit Sub
                                End If
                            Next kik
                        Else
                            For kik = 1 To Mrows - 1
                                GaussMatrixRow(matrix, kik)
                                If divbyzero = 1 Then
                                    liste("No uppertriangular matrix.")
                                    divbyzero = 0
                                    Exit Sub
                                End If
                            Next kik
                        End If
                        ' Output names put a suffix before the extension. If fiile is data.txt,
                        ' its length is 8, and if findpos2 gives the dot at 5, Left keeps data,
                        ' Right(8 - 5) keeps txt, and the name becomes data-TPOSE.txt.
                        lengthoffile = Len(fiile)
                        findposition = findpos2(fiile, ".")
                        fiileTPOSE = Strings.Left(fiile, findposition - 1) & "-TPOSE." & Strings.Right(fiile, lengthoffile - findposition)
                        storematrix(fiileTPOSE, invrse)

                        fiilePIVOT = Strings.Left(fiile, findposition - 1) & "-PIVOT." & Strings.Right(fiile, lengthoffile - findposition)
                        ' matrix now holds the eliminated form. It is stored as -PIVOT and then
                        ' used by solvematrix and determinantGAUSSEDmatrix, and both calls must
                        ' come before the original is reloaded below.
                        storematrix(fiilePIVOT, matrix)

                        solvematrix(matrix, solution)

                        determinantGAUSSEDmatrix(matrix)

                        ' Elimination overwrote matrix, so the original coefficients are reloaded
                        ' for the residual check.
                        reloadmatrix(OpenFileDialog1.FileName, matrix)

                        ' Roots are listed only for the augmented form. checkroot(i) adds the sum
                        ' of matrix(i, j) * solution(j) to its current value and subtracts the
                        ' right-hand side. For row [2, 1 | 5] with solution (2, 1), this is 2*2 +
                        ' 1*1 - 5 = 0. The values pass between text and numbers through Str and
                        ' CDbl.
                        If Mcols - 1 = Mrows Then
                            For iii = 1 To Mrows
                                For j = 1 To Mcols - 1
                                    checkroot(iii) = Str(CDbl(checkroot(iii)) + (CDbl(matrix(iii, j)) * CDbl(solution(j))))
                                Next j
                                checkroot(iii) = Str(CDbl(checkroot(iii)) - CDbl(matrix(iii, Mcols)))
                            Next iii
                            liste("==================")
                            liste("Rt#  Value     Check")
                            liste("---------------------------")
                            For iii = 1 To Mrows
                                ' solution and checkroot are overwritten with the result of
                                ' processnumber2, so after this loop they hold that display form
                                ' instead of the raw values.
                                solution(iii) = processnumber2(solution(iii))
                                checkroot(iii) = processnumber2(checkroot(iii))
                                liste(CStr(iii) & ".  " & solution(iii) & "     " & checkroot(iii))
                            Next iii
                        End If

                        lengthoffile = Len(fiile)
                        findposition = findpos2(fiile, ".")
                        fiileINVERSE = Strings.Left(fiile, findposition - 1) & "-INV." & Strings.Right(fiile, lengthoffile - findposition)
                        fiileUPDIAG = Strings.Left(fiile, findposition - 1) & "-UPTRI." & Strings.Right(fiile, lengthoffile - findposition)
                        fiileLODIAG = Strings.Left(fiile, findposition - 1) & "-LOTRI." & Strings.Right(fiile, lengthoffile - findposition)
                        ' unlock2 lets the -LOTRI file be written only once, on the first column
                        ' pass, before any inverse column has been written into invrse.
                        unlock2 = 1
                        ' invrse is reset to the identity here, replacing the transpose stored
                        ' earlier.
                        For iii = 1 To Mrows
                            For j = 1 To Mrows
                                invrse(iii, j) = "0"
                            Next j
                            invrse(iii, iii) = "1"
                        Next iii

                        ' The inverse is built one column at a time. For column ij, the original
                        ' matrix is reloaded, its last column becomes the unit vector with 1 in
                        ' row ij, and the solution of that system becomes column ij of invrse. For
                        ' a 2 by 2 input this runs twice, with right-hand sides (1, 0) and (0, 1).
                        For ij = 1 To Mrows
                            reloadmatrix(OpenFileDialog1.FileName, matrix)

                            ' A square input gets an extra column. An augmented input keeps its
                            ' column count, so its right-hand side is replaced by the unit vector.
                            ' The guard also keeps Mcols from growing past Mrows + 1 on later
                            ' passes.
                            If Mrows = Mcols Then
                                Mcols = Mcols + 1
                            End If
                            For ji = 1 To Mrows
                                If ji = ij Then
                                    matrix(ji, Mcols) = 1
                                Else
                                    matrix(ji, Mcols) = 0
                                End If
                            Next ji
                            ' Unlike the augmented branch above, no pivotmatrix call is made here,
                            ' so a step that GaussMatrixRow flags through divbyzero ends the
                            ' method with the message below.
                            For kik = 1 To Mrows - 1
                                GaussMatrixRow(matrix, kik)
                                If divbyzero = 1 Then
                                    liste("No upper or inverse matrix.")
                                    divbyzero = 0
                                    Exit Sub
                                End If
                            Next kik
                            If unlock2 = 1 Then
                                storematrix(fiileLODIAG, invrse)
                                unlock2 = 0
                            End If
                            ' Mcols is lowered only for storematrix, so the -UPTRI file leaves out
                            ' the unit-vector column. It is then restored for the diagonal read
                            ' and for solvematrix. The file is written under the same name on
                            ' every pass.
                            Mcols = Mcols - 1
                            storematrix(fiileUPDIAG, matrix)
                            Mcols = Mcols + 1
                            ' eigenvalues takes the diagonal of the eliminated matrix from the
                            ' last pass; these are the values listed under the UPtri heading.
                            For iii = 1 To Mrows
                                eigenvalues(iii) = matrix(iii, iii)
                            Next iii

                            solvematrix(matrix, solution)

                            ' processnumber leaves its result in the field stump, so it must run
                            ' before stump is read for each entry.
                            For iii = 1 To Mrows
                                processnumber(solution(iii))
                                invrse(iii, ij) = stump
                            Next iii
                        Next ij

                        ' The inverse is stored only after all Mrows columns have been filled.
                        storematrix(fiileINVERSE, invrse)
                        liste("==================")
                        liste("Rt#    eigenvalue (UPtri-)")
                        liste("---------------------------")
                        For iii = 1 To Mrows
                            liste(CStr(iii) & ".  " & eigenvalues(iii))
                        Next iii

                        liste(" ")
                        ' The input is reloaded so that the norms below are taken from it and not
                        ' from the eliminated, augmented form left by the last pass.
                        reloadmatrix(OpenFileDialog1.FileName, matrix)
                        Mcols = Mcols - 1
                        ' Each condition number below is the product of a norm of the input and
                        ' the same norm of invrse, with sumnorm called once with row and once with
                        ' col. For norms of 4 and 0.5, the product is 2.
                        Dim rworig As Double = sumnorm(matrix, "row")
                        Dim rwinv As Double = sumnorm(invrse, "row")

                        Dim colorig As Double = sumnorm(matrix, "col")
                        Dim colinv As Double = sumnorm(invrse, "col")

                        ' determinant was set by determinantGAUSSEDmatrix from the first
                        ' elimination, and trace by the loop near the start of this branch. Both
                        ' pass through Str and processnumber and are read back from stump.
                        processnumber(Str(determinant))
                        liste("Determinant= " & stump)

                        processnumber(Str(trace))
                        liste("Trace= " & stump)
                        processnumber(Str(colorig * colinv))
                        liste("condCOL= " & stump)

                        processnumber(Str(rworig * rwinv))
                        liste("condROW= " & stump)
                        liste("    - Results files -")
                        liste(fiileTPOSE)
                        liste(fiilePIVOT)
                        liste(fiileINVERSE)
                        liste(fiileUPDIAG)
                        liste(fiileLODIAG)
                        liste(" ")
                        ' The matrix path ends here; the file was already closed at the start of
                        ' this branch.
                        Exit Sub

                    ' Single-column statistics expect one numeric item per read, which is put in
                    ' Display and added through plus_Click. Input reads up to a comma or the end
                    ' of the line, so a comma also separates values. The first non-numeric item
                    ' stops reading, and the values already added stay entered.
                    Case "add", "mean", "var", "stddev", "rms", "med", "mode"
                        Input(1, inputline)
                        If IsNumeric(inputline) Then
                            Display.Text = inputline
                            plus_Click(nosender, noargs)
                        Else
                            Display.Text = "Bad Data File"
                            FileClose()
                            Exit Sub
                        End If
                    Case "GRmean", "GRvar", "GRstddev", "GRrms", "GRmed", "GRmode"
                        Input(1, inputline)
                        inputline = Trim(inputline)
                        findposition = 0
                        findposition = findpos2(Trim(inputline), " ")
                        If findposition = 0 Then findposition = findpos2(inputline, vbTab)
                        If findposition Then
                            lengthoffile = Len(inputline)
                            'numeric values followed by tab or space
                            Display.Text = Trim(Strings.Left(inputline, findposition - 1))
                            If IsNumeric(Display.Text) Then
                                ENTER_Click(nosender, noargs)
                            Else
                                Display.Text = "Bad Data File"
                                FileClose()
                                Exit Sub
                            End If

                            ' digitcount and operationexecute are reset between the two entries of
                            ' a line, before the second value is put in Display.
                            digitcount = 1
                            operationexecute = 0
                            Display.Text = Trim(Strings.Right(inputline, lengthoffile - findposition))
                            If IsNumeric(Display.Text) Then
                                ENTER_Click(nosender, noargs)
                            Else
                                Display.Text = "Bad Data File"
                                FileClose()
                                Exit Sub
                            End If

                        Else
                            If IsNumeric(inputline) Then
                                Display.Text = inputline
                                ENTER_Click(nosender, noargs)

                            Else
                                Display.Text = "Bad Data File"
                                FileClose()
                                Exit Sub
                            End If
                        End If
                    ' User-function lines are read according to the variables the equation had.
                    ' With x alone, each line holds one number. With x and y, a line holds one or
                    ' two numbers separated by a space or tab. Each number is run through
                    ' runuserfunction. If xpresent is not 1, which the UDF check allows when
                    ' memoryX is non-zero, the line is read but neither block runs.
                    Case "UDF", "UDF2"
                        Input(1, inputline)
                        inputline = Trim(inputline)
                        digitcount = 1
                        operationexecute = 0
                        If (xpresent = 1) And (ypresent = 0) Then
                            If IsNumeric(inputline) Then
                                Display.Text = inputline
                                runuserfunction(nosender, noargs)
                            Else
                                Display.Text = "Bad Data File"
                                FileClose()
                                Exit Sub
                            End If
                        End If

                        If (xpresent = 1) And (ypresent = 1) Then

                            findposition = 0
                            findposition = findpos2(Trim(inputline), " ")
                            If findposition = 0 Then findposition = findpos2(inputline, vbTab)
                            If findposition Then
                                lengthoffile = Len(inputline)
                                'numeric values followed by tab or space
                                Display.Text = Trim(Strings.Left(inputline, findposition - 1))
                                If IsNumeric(Display.Text) Then
                                    runuserfunction(nosender, noargs)
                                Else
                                    Display.Text = "Bad Data File"
                                    FileClose()
                                    Exit Sub
                                End If
                                digitcount = 1
                                operationexecute = 0
                                Display.Text = Trim(Strings.Right(inputline, lengthoffile - findposition))
                                If IsNumeric(Display.Text) Then

                                    runuserfunction(nosender, noargs)
                                Else
                                    Display.Text = "Bad Data File"
                                    FileClose()
                                    Exit Sub
                                End If

                            Else
                                If IsNumeric(inputline) Then
                                    Display.Text = inputline
                                    runuserfunction(nosender, noargs)

                                Else
                                    Display.Text = "Bad Data File"
                                    FileClose()
                                    Exit Sub
                                End If
                            End If

                        End If

                    ' Regression lines use the grouped format, with inputsupport called before
                    ' each value is put in Display. For LReg, both parts go to regression_Click; a
                    ' line with a single number goes through once.
                    Case "LReg", "MReg"
                        Input(1, inputline)
                        inputline = Trim(inputline)

                        findposition = 0
                        findposition = findpos2(Trim(inputline), " ")
                        If findposition = 0 Then findposition = findpos2(inputline, vbTab)
                        lengthoffile = Len(inputline)
                        If findposition Then
                            If (dataction = "LReg") Or (dataction = "MReg") Then
                                inputsupport()
                                Display.Text = Trim(Strings.Left(inputline, findposition - 1))
                                If IsNumeric(Display.Text) Then
                                    If dataction = "LReg" Then regression_Click(nosender, noargs)
                                    If dataction = "MReg" Then multipleregression_Click(nosender, noargs)
                                Else
                                    Display.Text = "Bad Data File"
                                    FileClose()
                                    Exit Sub
                                End If
                                inputsupport()
                                Display.Text = Trim(Strings.Right(inputline, lengthoffile - findposition))
                                If dataction = "LReg" Then
                                    If IsNumeric(Display.Text) = True Then
                                        regression_Click(nosender, noargs)
                                    Else
                                        Display.Text = "Non-numeric"
                                        FileClose()
                                        Exit Sub
                                    End If

                                ElseIf dataction = "MReg" Then
                                    inputline = Trim(Display.Text)

                                    findposition = 0
                                    findposition = findpos2(Trim(inputline), " ")
                                    If findposition = 0 Then findposition = findpos2(inputline, vbTab)
                                    lengthoffile = Len(inputline)

                                    inputsupport()
                                    Display.Text = Trim(Strings.Left(inputline, findposition - 1))

                                    If IsNumeric(Display.Text) = True Then
                                        multipleregression_Click(nosender, noargs)
                                    Else
                                        Display.Text = "Non-numeric"
                                        FileClose()
                                        Exit Sub
                                    End If

                                    inputsupport()
                                    Display.Text = Trim(Strings.Right(inputline, lengthoffile - findposition))
                                    If IsNumeric(Display.Text) = True Then
                                        multipleregression_Click(nosender, noargs)
                                    Else
                                        Display.Text = "Non-numeric"
                                        FileClose()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Else
                            If IsNumeric(inputline) Then
                                inputsupport()
                                Display.Text = inputline
                                If dataction = "LReg" Then regression_Click(nosender, noargs)
                                If dataction = "MReg" Then multipleregression_Click(nosender, noargs)
                            Else
                                Display.Text = "Bad Data File"
                                FileClose()
                                Exit Sub
                            End If
                        End If

                End Select
            End While

            ' dataction is a ByVal parameter, so clearing it only affects this call. dataactionhold
            ' keeps the action.
            dataction = ""
            ' This is the normal end of reading: the file is closed and the error handler is
            ' switched off.
            FileClose()
            On Error GoTo 0
        Else
            ' After a cancel, the method logs this message and calls clear_Click, and nothing is
            ' read from a file.
            liste("   No File Requested.")
            liste(" ")
            clear_Click(nosender, noargs)
        End If

        ' Exit Sub keeps the normal paths from running into the Bad label below.
        Exit Sub
' Any runtime error raised after On Error GoTo Bad lands here, such as a file that cannot be
' opened, a failed conversion, or a Left call with a negative length.
Bad:
        ' Only a message is shown here, and the file is closed. Values entered before the error
        ' stay entered.
        Display.Text = "/////Bad data file"
        FileClose()


    End Sub

End Class
