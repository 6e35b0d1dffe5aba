' Handles the calculator's keypad and several of its buttons: digit and separator entry limited by
' the number base, complex entry in rectangular or polar form, percent, cycling the constant,
' saving and archiving the paper tape, and the reset routines. All of these work on shared
' form-level state rather than on parameters. eror is the common gate, and most handlers exit at
' once while it is nonzero; clear_Click ends by calling zero, which sets eror back to 0. Entry
' handlers call inputsupport before they append to Display.Text. rw is the row count of the tape
' that the file writers loop over. cleargraphics resets the chart state that percent_Click builds
' on.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Cycles the constant label through a fixed ring of eleven names, wrapping from randL back to
    ''' pi; any text outside the ring also restarts at pi.
    ''' </summary>
    Private Sub cnstadv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnstadv.Click
        If eror <> 0 Then Exit Sub
        Select Case constants_Renamed.Text
            Case "pi"
                constants_Renamed.Text = "e"
            Case "e"
                constants_Renamed.Text = "c"
            Case "c"
                constants_Renamed.Text = "mol"
            Case "mol"
                constants_Renamed.Text = "G"
            Case "G"
                constants_Renamed.Text = "k"
            Case "k"
                constants_Renamed.Text = "h"
            Case "h"
                constants_Renamed.Text = "R"
            Case "R"
                constants_Renamed.Text = "R2"
            Case "R2"
                constants_Renamed.Text = "rand"
            Case "rand"
                constants_Renamed.Text = "randL"
            Case "randL"
                constants_Renamed.Text = "pi"
            Case Else
                constants_Renamed.Text = "pi"
        End Select
        ' The choice is also kept in constantshold, so it survives later changes to the label's
        ' text; focus then returns to the equal button.
        constantshold = constants_Renamed.Text
        equal.Focus()
    End Sub
    ''' <summary>
    ''' Works only in decimal base and only when no complex part is being typed. With no pending
    ''' operation, the display becomes one pie-chart entry. Otherwise the displayed value is turned
    ''' into a percentage operand and equal_Click finishes the calculation.
    ''' </summary>
    Private Sub percent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles percent.Click
        If BASEset.Text <> "dec" Or iACTIVE = 1 Or pACTIVE = 1 Then Exit Sub
        If eror <> 0 Then Exit Sub
        ' useENTER is 1 once an entry has gone through this path, so each later entry first takes
        ' three rows off rw.
        If useENTER = 1 Then rw = rw - 3
        If operation = "" Then
            If Display.Text = "" Then Exit Sub
            useENTER = 1
            fulldisplay = Trim(fulldisplay)
            Dim length As Short = Len(fulldisplay)
            ' etotal counts the entries. When it reaches the capacity chck, both arrays double
            ' with Preserve. For example, after cleargraphics chck is 2 (indices 0..2); the second
            ' entry raises chck to 4 and resizes both arrays to 0..4.
            etotal = etotal + 1
            If etotal = chck Then
                chck = chck * 2
                ReDim Preserve entries(chck)
                ReDim Preserve labels(chck)
            End If
            findposition = 0
            ' The text is split at its first space, or else at its first tab. The part before is
            ' the label and the absolute value of the part after is the entry. For example, "rent
            ' 450" has its separator at 5 and length 8, so the label is "rent" and the entry is "
            ' 450"; Str adds a leading space to positive numbers.
            findposition = findpos2(fulldisplay, " ")
            If findposition = 0 Then findposition = findpos2(fulldisplay, vbTab)
            If findposition <> 0 Then
                labels(etotal) = Trim(VB.Left(fulldisplay, findposition - 1))
                entries(etotal) = Str(System.Math.Abs(Val(Trim(VB.Right(fulldisplay, length - findposition)))))
            Else
                ' Without a separator, a numeric display becomes an unlabelled value, and any
                ' other text becomes a label whose value falls to " 0" below.
                If IsNumeric(Display.Text) Then
                    entries(etotal) = " " & Display.Text
                Else
                    labels(etotal) = fulldisplay
                End If
            End If
            ' Zero or non-numeric entries are normalised to " 0", so that total and the chart
            ' always get a number.
            If Val(entries(etotal)) = 0 Then entries(etotal) = " 0"
            total = total + Val(entries(etotal))
            skipload = 1
            rw = rw - etotal + 1
            ' Redraws the chart with every entry so far, then empties the input for the next
            ' entry.
            PieChart_Click(nosender, noargs)
            Display.Text = ""
            fulldisplay = ""
        Else
            ' For * and /, the percent is simply display/100. For example, 200 * 15 % gives
            ' secondnumber 0.15 and a result of 30.
            If operation = "*" Then
                secondnumber = Str(CDbl(Display.Text) / 100)
                secondnumberc = Str(CDbl(Display.Text) / 100)
                precent = 1
            End If
            ' For + and -, the percent is taken of the first operand. For example, 200 + 15 %
            ' gives secondnumber 200*15/100 = 30 and a result of 230. The c-suffixed pair is
            ' worked out the same way from firstnumberc.
            If operation = "+" Or operation = "-" Then
                secondnumber = Str(CDbl(firstnumber) * CDbl(Display.Text) / 100)
                secondnumberc = Str(CDbl(firstnumberc) * CDbl(Display.Text) / 100)
                precent = 2
            End If
            If operation = "/" Then
                secondnumber = Str(CDbl(Display.Text) / 100)
                secondnumberc = Str(CDbl(Display.Text) / 100)
                precent = 3
            End If
            ' precent (1, 2 or 3) has just recorded which of the three cases applied before
            ' equal_Click runs.
            equal_Click(equal, New System.EventArgs())
            equal.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes every tape row both to a timestamped file and to tapelist.txt in spath. When
    ''' choosename is 0, the file name is built from the current date and time; otherwise the
    ''' earlier myfile and x are used.
    ''' </summary>
    Private Sub Savetape_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Savetape.Click
        Dim plabel As String
        If eror <> 0 Then Exit Sub
        If choosename = 0 Then
            myfile = "papertape-" & FormatDateTime(Now, DateFormat.GeneralDate) & ".txt"
            plabel = FormatDateTime(Now, DateFormat.GeneralDate) & ".txt"
            x = Len(myfile)
        End If
        ' Replaces "/", ":" and spaces with "-" from the third character on, so that the date and
        ' time form a usable file name.
        For j = 3 To x
            If Mid(myfile, j, 1) = "/" Or Mid(myfile, j, 1) = ":" Or Mid(myfile, j, 1) = " " Then Mid(myfile, j, 1) = "-"
        Next
        ' If either file fails to open, control jumps to badfile, which shows "Bad drive" and sets
        ' eror, so the other handlers stay locked until the calculator is cleared.
        On Error GoTo badfile
        FileOpen(1, spath & myfile, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        ' Output mode overwrites tapelist.txt, so it holds only the tape from the latest save.
        FileOpen(2, spath & "tapelist.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        On Error GoTo 0
        PrintLine(2, "Tape from ...")
        PrintLine(2, plabel)
        PrintLine(2, "''''''''''''''''''''''''''")
        For i = 0 To rw - 1
            ' Commas are changed to semicolons inside tapelist itself, so the change remains on
            ' the stored rows after saving.
            If findpos2(tapelist(i), ",") <> 0 Then tapelist(i) = replacechar(tapelist(i), ",", ";")
            PrintLine(1, tapelist(i))
            PrintLine(2, tapelist(i))
        Next i
        ' FileClose without arguments closes every open file number, both 1 and 2 here.
        FileClose()
        liste("Papertape saved to:")
        liste(FormatDateTime(Now, DateFormat.GeneralDate))
        choosename = 0
        equal.Focus()
        Exit Sub
badfile:
        Display.Text = "Bad drive"
        eror = 1

    End Sub
    ''' <summary>
    ''' Looks for a rectangular complex number, where the text before the first "i" must be numeric.
    ''' If one is found, it is converted to polar form and the mode flags switch to polar.
    ''' Otherwise, in stat mode and decimal base, and unless polar entry is already locked, " \ " is
    ''' appended so that an angle can be typed, for example "3" becomes "3 \ ".
    ''' </summary>
    Private Sub BttnP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BttnP.Click
        If eror <> 0 Then Exit Sub
        If operation = "Mreg" Or operation = "reg" Then Exit Sub
        Dim PhasePosition As Short = findpos2(Display.Text, "i")
        If PhasePosition > 0 Then
            If IsNumeric(VB.Left(Display.Text, PhasePosition - 1)) Then
            Else
                PhasePosition = 0
            End If
        End If
        ' A nonzero Short counts as True, so this tests whether a valid "i" was found.
        If PhasePosition Then
            '
            '//////////////////////  put polar angle to precede first
            '
            iACTIVE = 0
            iLOCK = 0
            pACTIVE = 1
            pLOCK = 1
            digitcount = 1
            operationexecute = 0
            finished = 0
            inputsupport()
            Display.Text = processcomplex(RECtoPOL(Display.Text))
        Else
            If mean.Text = "stat" And BASEset.Text = "dec" And pLOCK <> 1 Then
                ' A zero magnitude is ignored; no angle separator is added.
                If Val(Display.Text) = 0 Then Exit Sub
                ' In currency mode, the value is converted first, and firstnumber takes the
                ' converted firstnumberc.
                If Label4.Text = "Currency" Then ChkCurrency_Click(nosender, noargs) : firstnumber = firstnumberc
                inputsupport()
                Display.Text = Display.Text & " \ "
                pACTIVE = 1
                pLOCK = 1
                iACTIVE = 0
                iLOCK = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of BttnP_Click. When a "\" is present, the polar text is converted to rectangular
    ''' form and the flags switch to rectangular. Otherwise "i" is appended to a numeric display, so
    ''' "3" becomes "3i".
    ''' </summary>
    Private Sub Bttni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bttni.Click
        If eror <> 0 Then Exit Sub
        If operation = "Mreg" Or operation = "reg" Then Exit Sub
        Dim PhasePosition As Short = findpos2(Display.Text, "\")
        If PhasePosition Then
            '
            '//////////////////////  put rectangular components to precede first
            '
            iACTIVE = 1
            iLOCK = 1
            pACTIVE = 0
            pLOCK = 0
            digitcount = 1
            operationexecute = 0
            finished = 0
            inputsupport()
            Display.Text = processcomplex(POLtoREC(Display.Text))
        Else
            ' This test runs before inputsupport, so a non-numeric display blocks the key
            ' entirely.
            If Not IsNumeric(Display.Text) Then Exit Sub
            If mean.Text = "stat" And BASEset.Text = "dec" And iLOCK <> 1 Then
                If Label4.Text = "Currency" Then ChkCurrency_Click(nosender, noargs) : firstnumber = firstnumberc
                inputsupport()
                ' If the display is empty after inputsupport, the real part starts as 0, giving
                ' "0i".
                If Trim(Display.Text) = "" Then
                    Display.Text = "0i"
                    iACTIVE = 1
                    iLOCK = 1
                    pACTIVE = 0
                    pLOCK = 0
                Else
                    If IsNumeric(Display.Text) Then
                        Display.Text = Display.Text & "i"
                        iACTIVE = 1
                        iLOCK = 1
                        pACTIVE = 0
                        pLOCK = 0
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Digits 0 and 1 are valid in every base, so their handlers check only eror before appending.
    ''' </summary>
    Private Sub bttn0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn0.Click
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "0"
    End Sub
    Private Sub bttn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn1.Click
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "1"
    End Sub
    Private Sub bttn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn2.Click
        ' Digits 2 to 7 are refused in binary.
        If BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "2"
    End Sub
    Private Sub bttn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn3.Click
        If BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "3"
    End Sub
    Private Sub bttn4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn4.Click
        If BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "4"
    End Sub
    Private Sub bttn5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn5.Click
        If BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "5"
    End Sub
    Private Sub bttn6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn6.Click
        If BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "6"
    End Sub
    Private Sub bttn7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn7.Click
        If BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "7"
    End Sub
    Private Sub bttn8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn8.Click
        ' Digits 8 and 9 are refused in both octal and binary.
        If BASEset.Text = "oct" Or BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "8"
    End Sub
    Private Sub bttn9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bttn9.Click
        If BASEset.Text = "oct" Or BASEset.Text = "bin" Then Exit Sub
        If eror <> 0 Then Exit Sub
        inputsupport()
        Display.Text = Display.Text & "9"
    End Sub


    ''' <summary>
    ''' Replaces each occurrence of the single character character1 with character2 by splicing Left
    ''' and Right around it. For example, replacechar("1,2,3", ",", ";") returns "1;2;3". An empty
    ''' character1 returns the input unchanged. lengthy is a shared field, so calling this
    ''' overwrites it.
    ''' </summary>
    Public Function replacechar(ByVal dataline, ByVal character1, ByVal character2)
        If character1 = "" Then replacechar = dataline : Exit Function
        lengthy = Len(dataline)
        Dim pos As Short
        For pos = 1 To lengthy
            If Mid(dataline, pos, 1) = character1 Then
                dataline = VB.Left(dataline, pos - 1) + character2 + VB.Right(dataline, lengthy - pos)
                If character2 = "" Then lengthy = lengthy - 1
            End If
        Next pos
        replacechar = dataline
    End Function
    Private Sub ClearList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearList.Click
        ' Graph state is reset first. When meancount is nonzero the method stops there, and the
        ' tape is left intact.
        cleargraphics()
        If meancount Then Exit Sub
        ' Outside a solve-for-X run, the plot is wiped and the graph buttons are reset; during
        ' such a run only solveforX is cleared.
        If solveforX = 0 Then
            PTgraphics.Clear(Color.White)
            GRbox.Refresh()
            NextXY.Enabled = False
            AssignXfactor.Enabled = True
        Else
            solveforX = 0
        End If
        On Error GoTo badfile
        ' Append mode keeps the earlier archives, and each clear adds the current tape after them.
        ' A failed open shows "No C: drive" and sets eror.
        FileOpen(1, spath & "PTarchive.txt", OpenMode.Append, OpenAccess.Default, OpenShare.Default)
        On Error GoTo 0
        Dim twix As String
        Dim counti As Short
        For counti = 0 To rw - 1
            ' Unlike Savetape_Click, only the written copy gets semicolons; tapelist is not
            ' changed here.
            If findpos2(tapelist(counti), ",") <> 0 Then
                twix = replacechar(tapelist(counti), ",", ";")
            Else
                twix = tapelist(counti)
            End If
            PrintLine(1, twix)
        Next counti
        FileClose()
        papertape.Items.Clear()
        rw = 0 'reset the row variable for the paper-tape to zero
        overlongs = 0
        Scrolltape.Maximum = 0
        Scrolltape.Minimum = 0
        equal.Focus()
        ' check holds tapelist's capacity, so it is reset together with ReDim tapelist(10).
        check = 10
        ReDim tapelist(10)
        ReDim holder(2)
        Exit Sub
badfile:
        Display.Text = "No C: drive"
        eror = 1
    End Sub
    ''' <summary>
    ''' decimalcount counts separator presses, from 0 to 2; hex, octal and binary bases take none.
    ''' The first press sets the decimal point, or the hour colon in TIM mode. The second press is
    ''' used for the seconds colon in TIM mode, or for the point in an imaginary part or angle.
    ''' </summary>
    Private Sub decimal_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles decimal_Renamed.Click
        If eror <> 0 Then Exit Sub
        If decimalcount = 2 Or BASEset.Text = "oct" Or BASEset.Text = "bin" Or BASEset.Text = "hex" Then
            Exit Sub
        End If
        inputsupport()

        If operationexecute = 1 Then operationexecute = 0    'If operation was just executed, ready for new op
        If decimalcount = 0 Then
            If BASEset.Text = "TIM" Then 'get rid of leading zeros on hours
                If Display.Text <> "" Then
                    ' Strips leading zeros from the hours, so "007" becomes "7:". An empty or
                    ' all-zero entry becomes "0:". The loop ends because Left of an empty string
                    ' is not "0".
                    Do While VB.Left(Display.Text, 1) = "0"
                        lengthy = Len(Display.Text)
                        If lengthy Then Display.Text = VB.Right(Display.Text, lengthy - 1)
                    Loop
                End If
                If Display.Text = "" Or Val(Display.Text) = 0 Then
                    Display.Text = "0:"
                Else
                    Display.Text = Display.Text & ":"
                End If
            Else
                If Display.Text = "" Then
                    Display.Text = "0."
                Else
                    Display.Text = Display.Text & "."
                End If
            End If
            decimalcount = 1
            digitcount = digitcount + 1
        Else
            If BASEset.Text = "TIM" Then
                ' On a second press in TIM mode, a bare colon gets "00" minutes, so "7:" becomes
                ' "7:00:". A single minute digit is padded, so "7:5" becomes "7:05:".
                If VB.Right(Display.Text, 1) = ":" Then
                    Display.Text = Display.Text & "00:"
                Else
                    lengthy = Len(Display.Text)

                    If Mid(Display.Text, lengthy - 1, 1) = ":" Then
                        leftside = VB.Left(Display.Text, lengthy - 1)
                        rightside = VB.Right(Display.Text, 1)
                        Display.Text = leftside & "0" & rightside
                    End If
                    Display.Text = Display.Text & ":"
                End If
            End If
            ' In complex entry, the first press marked the real part, so this press marks the
            ' imaginary part or the angle. A "0" is added when the point directly follows "i" or
            ' "\", so "3.5i" becomes "3.5i0.".
            If iACTIVE = 1 Then
                If VB.Right(Display.Text, 1) = "i" Then
                    Display.Text = Display.Text & "0."
                Else
                    Display.Text = Display.Text & "."
                End If
            End If
            If pACTIVE = 1 Then
                If VB.Right(Display.Text, 1) = "\" Then
                    Display.Text = Display.Text & "0."
                Else
                    Display.Text = Display.Text & "."
                End If
            End If
            decimalcount = 2
            digitcount = digitcount + 1
        End If
    End Sub

    ''' <summary>
    ''' Resets the graph, pie-chart and bar-graph state. It runs before each tape clear and can be
    ''' called from elsewhere.
    ''' </summary>
    Public Sub cleargraphics()
        '
        '/////////////////////   regular graphics variables
        '
        divbyzeroACTIVE = 0
        divbyzero2 = 0
        '
        '//////////////////////   ntcalc variables
        '
        NOline = 0
        ReDim paramvalue(2)
        ReDim graphYpoints(5)
        '
        '//////////////////////  piechart variables
        '
        useENTER = 0
        ReDim entries(2)
        ReDim labels(2)
        total = 0
        etotal = 0
        '
        '////////////////////    bargraph variables
        '
        titlelocation = -6
        '
        '///////////////////     color variable for graphs
        '
        SETcolor = 0
        '
        '/////////////////       reset all graphing commands and variables
        '
        equationselect = "userfunction"
        Ifortape = 0
        ' The extremes start inverted at -10^200 and 10^200, so the first plotted point replaces
        ' both the maximum and the minimum.
        ymax = -10 ^ 200
        ymin = 10 ^ 200
        xmax = -10 ^ 200
        xmin = 10 ^ 200
        Ysum = 0
        skipload = 0
        check2 = 2
        ' chck = 2 matches ReDim entries(2) above, which is the starting capacity that
        ' percent_Click doubles from.
        chck = 2
        bars = 0
        ReDim Ypoint(2)
        ReDim Xpoint(2)
        elements = 0
    End Sub

    ''' <summary>
    ''' Resets the entry, calculation, regression, matrix, label and file state, restores several
    ''' button captions, and finally calls zero, which clears eror and re-enables the other
    ''' handlers.
    ''' </summary>
    Private Sub clear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles clear.Click

        'END GRAPHICS
        ReDim Xinput(5)
        ReDim Yinput(5)
        'END GRAPHICS
        checkexpected = 5
        bloat = 5
        Jvalue = 0
        RejectDefault = 0
        memoryX = 0
        memoryY = 0
        iACTIVE = 0
        iLOCK = 0
        pACTIVE = 0
        pLOCK = 0
        slashes = ""
        position = ""
        supp = 0
        goeror = 0
        length2 = 0
        answer2 = 0
        callanswer5 = 0
        letter = ""
        striing = ""
        hourrs = 0
        minuttes = 0
        secconds = 0
        TIMlock = 0
        unlock3 = 0
        myfunction = ""
        myfunction1 = ""
        divbyzero = 0
        foundtext = 0
        stathelp = 5
        soslock = 0
        ReDim matrix(1, 1)
        ReDim invrse(1, 1)
        ReDim fixer(1)
        ReDim solution(1)
        ReDim checkroot(1)
        ReDim eigenvalues(1)
        Rediscount = 0
        nudge = 0
        NPV = 0
        Sj = 0
        listed = 0
        equation = ""
        quad = ""
        ainttog = ""
        ENTER.Visible = False
        ' FileClose without arguments closes whatever file numbers are still open.
        FileClose()
        unlock = 0
        unlock3 = 0

        iii = 0
        dataactionhold = ""
        x1x1 = 0
        y1y1 = 0
        open1 = 0
        jump = ""
        jump2 = ""
        jump2a = ""
        super = 0
        lockout = 0
        lockout2 = 0
        lockout3 = 0
        lockouta = 0
        lockout4 = 0
        fitstep = 0
        totalparams = 0
        xpresent = 0
        ypresent = 0
        n = 0
        rgon = 0
        Display.Text = ""
        fulldisplay = ""
        operationexecute = 0
        firstnumber = "0"
        firstnumberc = "0"
        DT = "0"
        answerc = "0"
        secondnumber = "0"
        sumdeviations = 0
        firstnumbersquared = 0
        runningtotal = 0
        runtotal = 0
        stackpost = 0
        operation = ""
        preprint = 0
        random = 0
        pii = 0
        blocker = 0
        FileClose()
        paramlist = ""
        paramlist2 = ""
        totalparams = 0
        findposition = 0
        ' The regression caption is reset only in decimal base; the statistics mode is reset in
        ' every base except hex.
        If BASEset.Text = "dec" Then
            regression.Text = "Lreg"
            regression.BackColor = System.Drawing.SystemColors.Control
        End If
        multipleregression.Text = "Mreg"
        multipleregression.BackColor = System.Drawing.SystemColors.Control
        If TimeStampPostLabel.Checked Then
            labelcmd.BackColor = Color.NavajoWhite
        Else
            labelcmd.BackColor = System.Drawing.SystemColors.Control
        End If
        labelcmd.Text = "P.L."
        memread = 0
        ' The string "false" converts to the Boolean False.
        ebox.Visible = "false"
        equal.Focus()
        changeenter = 0
        response = 0
        meancount = 0
        qda = ""
        qde = ""
        If konstanttrap = 1 Then
            konstant.Text = "K -"
            konstanttrap = 0
        End If
        If BASEset.Text <> "hex" Then
            scrll = -1
            mean.Text = "stat"
            meanhold = "stat"
        End If
        If BASEset.Text = "dec" Then
            ' In decimal base, mean_Click runs after the mode text has been reset to "stat".
            mean_Click(mean, New System.EventArgs())
        End If
        zero()
    End Sub
    ''' <summary>
    ''' Clears the counters for the number being typed and the second operand, and sets eror back to
    ''' 0, which unlocks the handlers that test it.
    ''' </summary>
    Public Sub zero()
        decimalcount = 0
        digitcount = 0
        secondnumber = "0"
        secondnumberc = "0"
        eror = 0
        answerc = 0
    End Sub
End Class
