' Matrix and statistics part of the calculator form: menu handlers pass a mode keyword to
' filereader, and helper routines substitute values into user expressions, load tab- or
' space-separated numbers from a file into a string matrix, and run Gaussian elimination on it.
' The elimination sequence is pivotmatrix followed by GaussMatrixRow for each column, then
' solvematrix for back-substitution or determinantGAUSSEDmatrix for the determinant. These
' routines share form-level state rather than parameters: Mrows and Mcols (set by reloadmatrix),
' the switches row-swap counter, and the foundtext and divbyzero flags.
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces every occurrence of letter in usrcrv with the trimmed value. Example: "a+a", "a", "
    ''' 12 " gives extra 2, count 2, loop bound 3+2*1=5, and result "12+12".
    ''' </summary>
    Function insertparameter(ByVal usrcrv, ByVal letter, ByVal value)
        Dim ins, s, newlen, extra As Integer
        Dim count As Integer = 0
        s = Len(usrcrv)
        value = Trim(value)
        extra = Len(value)
        For ins = 1 To s
            If Mid(usrcrv, ins, 1) = letter Then
                count += 1
            End If
        Next
        ' A For bound is evaluated only once, so it is precomputed from the occurrence count to
        ' cover the string's final grown length.
        For ins = 1 To s + count * (extra - 1)
            If Mid(usrcrv, ins, 1) = letter Then
                newlen = Len(usrcrv)
                usrcrv = Strings.Left(usrcrv, ins - 1) + value + Strings.Right(usrcrv, newlen - ins)
                ' Jumps past the inserted text so that a value containing letter is not
                ' substituted again.
                ins += extra - 1
            End If
        Next
        insertparameter = usrcrv
    End Function
    ''' <summary>
    ''' Same substitution as insertparameter, but it matches both lower- and upper-case x.
    ''' </summary>
    Public Function insertx(ByVal usrcrv, ByVal Xx1)
        Dim ins, s, newlen, extra As Integer
        Dim count As Integer = 0
        s = Len(usrcrv)
        Xx1 = Trim(Xx1)
        extra = Len(Xx1)
        For ins = 1 To s
            If Mid(usrcrv, ins, 1) = "x" Or Mid(usrcrv, ins, 1) = "X" Then
                count += 1
            End If
        Next
        For ins = 1 To s + count * (extra - 1)
            If Mid(usrcrv, ins, 1) = "x" Or Mid(usrcrv, ins, 1) = "X" Then
                newlen = Len(usrcrv)
                usrcrv = Strings.Left(usrcrv, ins - 1) + Xx1 + Strings.Right(usrcrv, newlen - ins)
                ins += extra - 1
            End If
        Next
        insertx = usrcrv
    End Function

    Private Sub LoadMatrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadMatrix.Click
        ' Dimensions give 1-based room for up to 30 rows plus an augmented right-hand column.
        ' Clearing them here keeps results from an earlier load out of the new run.
        ReDim matrix(30, 31)
        ReDim invrse(30, 31)
        ReDim fixer(30), solution(30), checkroot(30), eigenvalues(30)
        liste("Matrix Algebra")
        matrixchooser = "solver"
        filereader("matrix")
    End Sub

    Private Sub UDF2col_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UDF2col.Click
        ' A leading ":" in the display marks an entered equation; without one the user is prompted
        ' instead.
        If Strings.Left(Display.Text, 1) <> ":" Then
            Display.Text = "Input eqn."
        Else
            filereader("UDF2")
        End If
    End Sub
    Private Sub UserDefFunc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserDefFunc.Click
        If Strings.Left(Display.Text, 1) <> ":" Then
            Display.Text = "Input eqn."
        Else
            filereader("UDF")
        End If
    End Sub
    Private Sub Summation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Summation.Click
        filereader("add")
    End Sub

    Private Sub GRMean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRMean.Click
        ' The GR variants write a header line before loading; the plain variants call filereader
        ' directly.
        liste("Data loaded from ")
        filereader("GRmean")
    End Sub
    Private Sub Mean2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mean2.Click
        filereader("mean")
    End Sub
    Private Sub GRStdDev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRStdDev.Click
        liste("Data loaded from ")
        filereader("GRstddev")
    End Sub
    Private Sub StandarddDev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandarddDev.Click
        filereader("stddev")
    End Sub
    Private Sub GRVariance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRVariance.Click
        liste("Data loaded from ")
        filereader("GRvar")
    End Sub
    Private Sub Variance2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Variance2.Click
        filereader("var")
    End Sub
    Private Sub GRrms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRrms.Click
        liste("Data loaded from ")
        filereader("GRrms")
    End Sub
    Private Sub Rootmeansquare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rootmeansquare.Click
        filereader("rms")
    End Sub
    Private Sub GRMedian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRMedian.Click
        liste("Data loaded from ")
        filereader("GRmed")
    End Sub
    Private Sub Median2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Median2.Click
        filereader("med")
    End Sub
    Private Sub GRMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRMode.Click
        liste("Data loaded from ")
        filereader("GRmode")
    End Sub
    Private Sub Mode2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mode2.Click
        filereader("mode")
    End Sub
    Private Sub LinRegression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinRegression.Click
        filereader("LReg")
    End Sub
    Private Sub MulRegression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MulRegression.Click
        filereader("MReg")
    End Sub
    ''' <summary>
    ''' Replaces each occurrence of the single character original with final, e.g. "1,5" with "," to
    ''' "." gives "1.5". The loop bound is the length at entry.
    ''' </summary>
    Function changecharacter(ByVal inputstring, ByVal original, ByVal final)
        For i = 1 To Len(inputstring)
            If Mid(inputstring, i, 1) = original Then
                inputstring = Strings.Left(inputstring, i - 1) + final + Strings.Right(inputstring, Len(inputstring) - i)
            End If
        Next
        changecharacter = inputstring
    End Function
    ''' <summary>
    ''' Scans backward for the last "/" or "\" and returns the text after it, so "dir/m.txt" gives
    ''' "m.txt". With no separator, the whole input is returned.
    ''' </summary>
    Function getfileonly(ByVal fiiile)
        Dim row As Short
        row = Len(fiiile) 'find original file name length
        fiile = fiiile
        For iii = row To 1 Step -1 'working backward, find / or \
            If Mid(fiiile, iii, 1) = "/" Or Mid(fiiile, iii, 1) = "\" Then
                fiile = Strings.Right(fiiile, row - iii) 'retrieve file name
                Exit For
            End If
        Next
        getfileonly = fiile
    End Function
    ''' <summary>
    ''' Prints one liste line per row, with cells wrapped in "~". Sizes come from Mrows and Mcols,
    ''' not from the array. Anything over 6 is clipped, so an 8x3 matrix prints 6 rows of 3 under a
    ''' heading.
    ''' </summary>
    Sub listmatrix(ByVal matrix)
        Dim Mr, Mc As Short
        Dim outputline As String
        If Mcols > 6 Or Mrows > 6 Then
            If Mrows > 6 Then
                Mr = 6
            Else
                Mr = Mrows
            End If
            If Mcols > 6 Then
                Mc = 6
            Else
                Mc = Mcols
            End If
            liste("Upper Left Section of Matrix")
        Else
            Mr = Mrows
            Mc = Mcols
        End If
        outputline = "~"
        For iii = 1 To Mr
            For j = 1 To Mc
                outputline = outputline + matrix(iii, j) + "~"
            Next j
            liste(outputline)
            outputline = "~"
        Next iii
        liste(" ")
    End Sub
    ''' <summary>
    ''' Reads the file on channel 1 line by line into matrix(row, col), starting at (1,1). On the
    ''' first non-numeric cell it clears that cell, sets foundtext, logs the position and returns,
    ''' leaving Mrows and Mcols unchanged.
    ''' </summary>
    Sub reloadmatrix(ByVal FILE, ByVal matrix)
        Dim lineinfile As String
        On Error GoTo loaderror
        FileOpen(1, FILE, OpenMode.Input)
        iii = 1
        While Not EOF(1)
            Input(1, lineinfile)
            lineinfile = Trim(lineinfile)
            Dim Length As Short
            Length = Len(lineinfile)
            ' Only one leading and one trailing tab are removed, so those do not create empty
            ' cells at the row ends.
            If Strings.Left(lineinfile, 1) = vbTab Then
                lineinfile = Strings.Right(lineinfile, Length - 1)
                Length -= 1
            End If
            If Strings.Right(lineinfile, 1) = vbTab Then
                lineinfile = Strings.Left(lineinfile, Length - 1)
                Length -= 1
            End If
            k = 1
            newelem = 0
            For j = 1 To Length
                ' Each tab or space closes the field since the previous separator. For "1
                ' 2<tab>3", j=2 stores "1" and j=4 stores "2". Two separators in a row yield an
                ' empty field, which fails IsNumeric.
                If Mid(lineinfile, j, 1) = vbTab Or Mid(lineinfile, j, 1) = " " Then 'row info
                    matrix(iii, k) = Trim(Mid(lineinfile, newelem + 1, j - newelem - 1))
                    If IsNumeric(matrix(iii, k)) Then
                        newelem = j
                        k += 1
                    Else
                        matrix(iii, k) = ""
                        foundtext = 1
                        liste("Non-numeric " + CStr(iii) + " " + CStr(k))
                        FileClose()
                        On Error GoTo 0
                        Exit Sub
                    End If
                End If
                If j = Length Then
                    ' At the last character the rest of the line after the previous separator is
                    ' the final field, "3" in the example above.
                    matrix(iii, k) = Trim(Strings.Right(lineinfile, j - newelem))
                    If IsNumeric(matrix(iii, k)) Then
                    Else
                        matrix(iii, k) = ""
                        foundtext = 1
                        liste("Non-numeric " + CStr(iii) + " " + CStr(k))
                        FileClose()
                        On Error GoTo 0
                        Exit Sub
                    End If
                End If
            Next
            iii += 1
        End While
        Mrows = iii - 1
        ' Mcols is taken from the column count of the last line read.
        Mcols = k
        FileClose()
        On Error GoTo 0
        Exit Sub
loaderror:
        Display.Text = "FileError7:"
        FileClose()
    End Sub
    ''' <summary>
    ''' Back-substitution on an upper-triangular augmented matrix whose column Mcols holds the
    ''' right-hand side. Example: [[2,1,5],[0,3,6]] gives x2=6/3=2 and x1=(5-1*2)/2=1.5. Results are
    ''' written into the caller's solution array.
    ''' </summary>
    Sub solvematrix(ByVal matrix, ByVal solution)
        solution(Mrows) = matrix(Mrows, Mcols) / matrix(Mrows, Mcols - 1)
        For iii = Mrows - 1 To 1 Step -1
            solution(iii) = matrix(iii, Mcols)
            For j = Mcols - 1 To iii + 1 Step -1
                solution(iii) = solution(iii) - matrix(iii, j) * solution(j)
            Next
            solution(iii) = solution(iii) / matrix(iii, iii)
        Next
    End Sub
    ''' <summary>
    ''' Partial pivoting: finds the row at or below kik with the largest absolute value in column
    ''' kik and swaps the full rows. Only a strictly larger value moves a row, so ties keep the
    ''' current row.
    ''' </summary>
    Sub pivotmatrix(ByVal matrix, ByVal kik)
        maxrow = 0
        maxvalue = Math.Abs(Val(matrix(kik, kik)))
        For iii = kik + 1 To Mrows
            If Math.Abs(Val(matrix(iii, kik))) > maxvalue Then
                maxrow = iii
                maxvalue = Math.Abs(Val(matrix(iii, kik)))
            End If
        Next
        If maxrow <> 0 Then
            For k = 1 To Mcols
                swap = matrix(kik, k)
                matrix(kik, k) = matrix(maxrow, k)
                matrix(maxrow, k) = swap
            Next
            ' Each swap is counted so the determinant can flip its sign.
            switches += 1
        End If
    End Sub
    ''' <summary>
    ''' Zeroes column kik in every row below kik by subtracting the multiplier times the pivot row.
    ''' Example: pivot row [2,1,5] and row [4,3,13] give multiplier 2 and new row [0,1,3].
    ''' </summary>
    Sub GaussMatrixRow(ByVal matrix, ByVal kik)
        For iki = 1 To Mrows - kik
            If Val(matrix(kik, kik)) <> 0 Then
                fixervalue = matrix(kik + iki, kik) / matrix(kik, kik)
                ' The multiplier is sent through processnumber and read back from stump.
                processnumber(Str(fixervalue))
                fixervalue = stump
                ' When unlock2 is 1, the multiplier is kept below the diagonal of invrse.
                If unlock2 = 1 Then
                    invrse(kik + iki, kik) = CStr(fixervalue)
                End If
                ' Columns left of kik are already zero from earlier passes, so work starts at the
                ' pivot column.
                For k = kik To Mcols
                    fixer(k) = Str(matrix(kik, k) * fixervalue)
                    fixer(k) = processnumber2(fixer(k))
                    matrix(iki + kik, k) = Str(matrix(kik + iki, k) - fixer(k))
                    matrix(iki + kik, k) = processnumber2(matrix(iki + kik, k))
                Next
            Else
                ' A zero pivot stops this column, sets divbyzero for callers and logs a message.
                divbyzero = 1
                liste("Division by zero.")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Valid only after elimination. The diagonal product is sign-corrected by swaps, e.g. diagonal
    ''' 2 and 3 with one swap gives -6.
    ''' </summary>
    Sub determinantGAUSSEDmatrix(ByVal matrix)
        determinant = 1
        For iii = 1 To Mrows
            determinant = determinant * matrix(iii, iii)
        Next
        determinant = determinant * (-1) ^ switches
    End Sub
    ''' <summary>
    ''' "row" returns the largest absolute row sum and "col" the largest absolute column sum. For
    ''' [[1,-2],[3,4]] these are 7 and 6. Any other rowcol leaves both bounds 0 and returns 0.
    ''' </summary>
    Function sumnorm(ByVal matrix, ByVal rowcol)
        Dim sumnormm, resultingnumber As Double
        Dim row, col As Short
        Select Case rowcol
            Case "row"
                row = Mrows
                col = Mcols
            Case "col"
                row = Mcols
                col = Mrows
        End Select
        resultingnumber = 0
        For iii = 1 To row
            sumnormm = 0
            For kkk = 1 To col
                If rowcol = "row" Then
                    sumnormm += Math.Abs(Val(matrix(iii, kkk)))
                Else
                    sumnormm += Math.Abs(Val(matrix(kkk, iii)))
                End If
            Next
            If sumnormm > resultingnumber Then
                resultingnumber = sumnormm
            End If
        Next
        sumnorm = resultingnumber
    End Function
End Class
