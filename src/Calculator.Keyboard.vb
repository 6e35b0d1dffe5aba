' Keyboard input for the calculator form is turned into calls to the same click handlers its
' buttons use, so typed keys and mouse clicks share one path through the calculation state.
' KeyDown handles keys without a printable character, such as Backspace, Enter, function keys,
' paging keys, Home, End and Escape, and the framework raises it before the KeyPress for the same
' key. KeyPress handles printable characters. The two cooperate through the shared eKC flag, which
' KeyDown sets on Backspace so the Backspace character that follows in KeyPress is not appended as
' text. Apart from calling focuss, both do nothing while eror is nonzero, and many advanced keys
' act only when dissen is true.
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sorts the current display text into a category held in e1, which decides whether the key
    ''' goes to a button handler or is appended to fulldisplay as free text; in hex mode a short
    ''' fixed key map is used instead.
    ''' </summary>
    Private Sub calculator_keypress(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.KeyPressEventArgs
            ) Handles MyBase.KeyPress

        Dim ckEF As Integer
        ' e1 stays 0 unless a check below admits routing; the values 1 to 6 all pass the gate in
        ' the same way, and later checks simply overwrite earlier ones.
        Dim e1 As Short
        Dim valKP As Integer

        ' focuss is called before the eror test, so it runs on every keystroke, even while an
        ' error is shown.
        focuss()

        ' In hex mode only digits, a to f, the four operators, = and s do anything, and any other
        ' key is dropped. Letters are shown in uppercase and written straight onto Display.Text
        ' after inputsupport, with no button handler involved.
        If eror = 0 And BASEset.Text = "hex" Then
            Select Case e.KeyChar

                Case "1" : bttn1_Click(nosender, noargs)
                Case "2" : bttn2_Click(nosender, noargs)
                Case "3" : bttn3_Click(nosender, noargs)
                Case "4" : bttn4_Click(nosender, noargs)
                Case "5" : bttn5_Click(nosender, noargs)
                Case "6" : bttn6_Click(nosender, noargs)
                Case "7" : bttn7_Click(nosender, noargs)
                Case "8" : bttn8_Click(nosender, noargs)
                Case "9" : bttn9_Click(nosender, noargs)
                Case "0" : bttn0_Click(nosender, noargs)
                Case "a" : inputsupport() : Display.Text = Display.Text & "A"
                Case "b" : inputsupport() : Display.Text = Display.Text & "B"
                Case "c" : inputsupport() : Display.Text = Display.Text & "C"
                Case "d" : inputsupport() : Display.Text = Display.Text & "D"
                Case "e" : inputsupport() : Display.Text = Display.Text & "E"
                Case "f" : inputsupport() : Display.Text = Display.Text & "F"
                Case "+" : plus_Click(nosender, noargs)
                Case "*" : times_Click(nosender, noargs)
                Case "-" : minus_Click(nosender, noargs)
                Case "/" : divide_Click(nosender, noargs)
                Case "=" : equal_Click(nosender, noargs)
                Case "s" : plusminus_Click(nosender, noargs)

            End Select

        Else

            ' This branch is reached for every base other than hex; when eror is nonzero the key
            ' is ignored entirely.
            If eror = 0 Then

                wiidth = Len(Display.Text)
                e1 = 0
                ' Asc gives the character code: 8 is the Backspace character and 13 is Enter, and
                ' both are tested below.
                valKP = Asc(e.KeyChar)
                ' eKC holds back only the Backspace's own KeyPress, not a key typed after it.
                If valKP <> 8 Then eKC = 0

                '*********determines if sign is allowed to be
                'input
                If Trim(Display.Text) = "Choose X." Then e1 = 1
                ' Text containing '\' or 'i' (a nonzero findpos2 result) admits routing, except
                ' when it starts with ':'.
                If findpos2(Display.Text, "\") <> 0 And Not (VB.Left(Display.Text, 1) = ":") Then e1 = 1
                ckEF = Len(Display.Text)
                Dim m As Short
                m = findpos2(Display.Text, "i")
                If m <> 0 And Not (VB.Left(Display.Text, 1) = ":") Then e1 = 1
                ' When 'i' is past the first position, everything but the last character must be
                ' numeric or e1 is cleared. For example, '3i' leaves '3', which is numeric, so e1
                ' stays 1; '3+2i' leaves '3+2', which is not, so e1 becomes 0.
                If m > 1 Then
                    '***used to subtract out i for evaluation purposes.
                    'works till something serious happens.
                    'assume i always needs to come first
                    If IsNumeric(VB.Left(Display.Text, ckEF - 1)) = True Then Else e1 = 0
                    'assume edge error cases are scanned for already
                End If
                If Display.Text = "" And e.KeyChar = "i" Then e1 = 1
                If Display.Text = "" And e.KeyChar = "\" Then e1 = 1
                ' Val returns 0 for empty or non-numeric text, so '\' is accepted only after a
                ' nonzero leading number. '2.5' passes, while '', '0' or 'abc' end the handler
                ' with no action.
                If Val(Display.Text) = 0 And e.KeyChar = "\" Then Exit Sub
                If IsNumeric(Display.Text) And (e.KeyChar = "i" Or e.KeyChar = "\") Then e1 = 1
                ' While iACTIVE or pACTIVE is nonzero, text that already holds the matching symbol
                ' is admitted again, even if the numeric test above cleared e1.
                If iACTIVE <> 0 And findpos2(Display.Text, "i") <> 0 Then e1 = 1
                If pACTIVE <> 0 And findpos2(Display.Text, "\") <> 0 Then e1 = 1

                '*****below handles extra allowed total math
                If BASEset.Text = "TIM" Then
                    'composite conditions that cover now everything
                    lengthy = Len(Display.Text)
                    ' In TIM mode, every character must be a digit, ':' or '-', otherwise the
                    ' whole keystroke is dropped. '1:30' passes, but '1:3a' exits.
                    For i = 1 To lengthy
                        If IsNumeric(Mid(Display.Text, i, 1)) Or Mid(Display.Text, i, 1) = ":" Or Mid(Display.Text, i, 1) = "-" Then
                            'things continue here
                        Else : Exit Sub
                        End If
                    Next i
                    ' Once the loop passes, TIM text is always routed; an empty display passes the
                    ' loop trivially.
                    e1 = 1
                    lengthy = 0
                End If
                '*******************************************
                If wiidth > 1 Then If VB.Right(Display.Text, 1) = "E" And IsNumeric(VB.Left(Display.Text, wiidth - 1)) = True Then e1 = 1
                ' An empty display accepts a digit or '.' as the start of a number.
                If Display.Text = "" And (IsNumeric(e.KeyChar) Or e.KeyChar = ".") Then e1 = 2
                ' Display texts that prompt for a value, such as 'input X', accept keys as the
                ' answer. Codes 3 to 6 differ only in which list matched, and this method treats
                ' them all alike.
                If Display.Text = "input X" Or Display.Text = "input Z" Or Display.Text = "input Y" _
                Or Display.Text = "Select X." Or Display.Text = "input X1" Or Display.Text = "input X2" Or _
                Display.Text = "input Y" Or Display.Text = "Select X1." Or Display.Text = "Select X2." Or Display.Text = "m=0.Input X." Or _
                Display.Text = "present value" Or Display.Text = "input eqn" _
                Or Display.Text = "Re-enter." Or Display.Text = "Re-enter" Then e1 = 3
                If Display.Text = "input equation" Or Display.Text = "input a" Or Display.Text = "input b" Or _
                   Display.Text = "input c" Or Display.Text = "input d" Or Display.Text = "input e" Or _
                   Display.Text = "input n (0)" Or Display.Text = "input x" Or Display.Text = "Principal" _
                   Or Display.Text = "Input slope" Or Display.Text = "Intercept" Or Display.Text = "end balance" Or _
                   Display.Text = "init. principal" Then e1 = 4
                If Display.Text = "inpt principal" Or Display.Text = "an. int. rate" Or Display.Text = "years" Or Display.Text = "payment #" _
                    Or Display.Text = "target $$$" Or Display.Text = "int. rate" Or Display.Text = "time periods" _
                    Or Display.Text = "max payment" Or Display.Text = "periods" _
                    Or Display.Text = "payment" _
                    Or Display.Text = "Target Value" Or Display.Text = "withdrawal" Then e1 = 5
                If Display.Text = "Input slope 1" Or Display.Text = "Input slope 2" Or Display.Text = "Loan Principal" Or Display.Text = "P (atm)" _
                    Or Display.Text = "vol. (l)" Or Display.Text = "moles" Or Display.Text = "temp. (K)" Or Display.Text = "temp. (°C)" Then e1 = 5
                If Display.Text = "value" Or Display.Text = "population" _
                    Or Display.Text = "input mean" Or Display.Text = "Std. Deviation" Or Display.Text = "X (lower limit)" Or _
                    Display.Text = "X (upper limit)" Or Display.Text = "Enter Number" Then e1 = 5
                If Display.Text = "Year number" Or Display.Text = "Life (Years)" Or Display.Text = "Salvage (0)" Then e1 = 6
                If Trim(Display.Text) = "Initial Entry" Or Display.Text = "Cash Flow" Or Display.Text = "Int. Rate (%)" Or Display.Text = "Discount(%)" _
                    Or Display.Text = "Repeats (1)" Or Display.Text = "Coupon Rate" Or Display.Text = "red.val.(100)" Or Display.Text = "DC 360/(365)" Or Display.Text = "Cpns/Yr(2)" _
                    Or Display.Text = "Yield" Or Display.Text = "# of Days" Or Display.Text = "Init. Cash Flow" Or Display.Text = "Asset Cost" Or Display.Text = "Factor (2)" Then e1 = 6
                ' One prompt is matched per character of paramlist. For example, paramlist 'ab'
                ' with totalparams 2 matches 'Input a' and 'Input b'.
                For k = 1 To totalparams
                    If Display.Text = Trim("Input " & Mid(paramlist, k, 1)) Then e1 = 4
                Next k
                ' Prompts with variable text are matched by prefix length, for example the 10
                ' characters of 'Iteration(' or the 7 of 'val < $'.
                If VB.Left(Display.Text, 10) = "Iteration(" Or VB.Left(Display.Text, 8) = "Wght Exp" Then e1 = 5
                If VB.Left(Display.Text, 7) = "val < $" Or VB.Left(Display.Text, 7) = "val > $" _
                    Or VB.Left(Display.Text, 6) = "loan<$" Or Display.Text = "deposit" Then e1 = 5

                ' Gate: a numeric display, a lone '.', or any nonzero e1 sends the key to the
                ' button handlers; anything else is treated as typed text in the Else branch.
                If IsNumeric(Display.Text) Or Display.Text = "." Or e1 = 2 _
                Or e1 = 1 Or e1 = 3 Or e1 = 4 Or e1 = 5 Or e1 = 6 Then
                    Select Case e.KeyChar
                        Case "1" : bttn1_Click(nosender, noargs)
                        Case "2" : bttn2_Click(nosender, noargs)
                        Case "3" : bttn3_Click(nosender, noargs)
                        Case "4" : bttn4_Click(nosender, noargs)
                        Case "5" : bttn5_Click(nosender, noargs)
                        Case "6" : bttn6_Click(nosender, noargs)
                        Case "7" : bttn7_Click(nosender, noargs)
                        Case "8" : bttn8_Click(nosender, noargs)
                        Case "9" : bttn9_Click(nosender, noargs)
                        Case "0" : bttn0_Click(nosender, noargs)
                        ' ':' takes effect only once finished is 1. It clears, then seeds both
                        ' Display.Text and fulldisplay with ':', so later typed text is appended
                        ' after it.
                        Case ":" : If finished = 1 Then
                            clear_Click(nosender, noargs)
                            inputsupport()
                            Display.Text = ":"
                            fulldisplay = ":"
                        End If
                        Case "." : decimal_Renamed_Click(nosender, noargs)
                        ' With useENTER = 1, '+' calls percent_Click instead of plus_Click.
                        Case "+" : If useENTER = 1 Then
                            percent_Click(nosender, noargs)
                        Else
                            plus_Click(nosender, noargs)
                        End If
                        Case "*" : times_Click(nosender, noargs)
                        Case "-" : minus_Click(nosender, noargs)
                        Case "/" : divide_Click(nosender, noargs)
                        Case "=" : equal_Click(nosender, noargs)
                        ' Keys guarded by dissen reach their handler only when dissen is true;
                        ' otherwise they are consumed with no effect.
                        Case "d" : If dissen Then X2function_Click(nosender, noargs)
                        Case "q" : If dissen Then squareroot_Click(nosender, noargs)
                        Case "v" : If dissen Then inverse_Click(nosender, noargs)
                        ' Both 'E' and 'e' enter an exponent, while 'c' clears the entry and 'x'
                        ' calls ClearList_Click.
                        Case "E" : exponent_Click(nosender, noargs)
                        Case "e" : exponent_Click(nosender, noargs)
                        Case "^" : If dissen Then ythpower_Click(nosender, noargs)
                        Case "[" : If dissen Then OP_Click(nosender, noargs)
                        Case "]" : If dissen Then CP_Click(nosender, noargs)
                        Case "(" : OP_Click(nosender, noargs)
                        Case ")" : If dissen Then CP_Click(nosender, noargs)
                        Case "%" : If dissen Then percent_Click(nosender, noargs)
                        Case "{" : If dissen Then OP_Click(nosender, noargs)
                        Case "}" : If dissen Then CP_Click(nosender, noargs)
                        Case "c" : clear_Click(nosender, noargs)
                        Case "x" : ClearList_Click(nosender, noargs)
                        Case "`" : negexp_Click(nosender, noargs)
                        Case "i" : If dissen Then Bttni_Click(nosender, noargs)
                        Case "\" : If dissen Then BttnP_Click(nosender, noargs)
                        Case "j" : If dissen Then trigfunction_Click(nosender, noargs)
                        Case "k" : If dissen Then Conversion_Renamed_Click(nosender, noargs)
                        Case "s" : plusminus_Click(nosender, noargs)
                        Case "b" : If dissen Then trigfunction_Click(nosender, noargs)
                        Case "n" : If dissen Then Conversion_Renamed_Click(nosender, noargs)
                        ' 'm' is matched but does nothing, so it never reaches the typed-text
                        ' path.
                        Case "m"
                        Case "z" : If dissen Then pickmem_Click(nosender, noargs)
                    End Select
                Else
                    ' eKC is 1 only for the Backspace character that KeyDown already handled, so
                    ' that keystroke is not appended, and the Else branch then clears eKC. Outside
                    ' 'dec' mode nothing is appended.
                    If eKC = 0 And BASEset.Text = "dec" Then

                        ' And binds tighter than Or, so this reads (useENTER = 1 And '+') Or '%'.
                        ' As a result '%' always calls percent_Click, and '+' does so only when
                        ' useENTER is 1.
                        If useENTER = 1 And e.KeyChar = "+" Or e.KeyChar = "%" Then
                            percent_Click(nosender, noargs)
                        Else
                            ' fulldisplay keeps the whole typed string while the display shows at
                            ' most its last 13 characters, trimmed. With 15 typed characters,
                            ' characters 3 to 15 are shown.
                            fulldisplay = fulldisplay & e.KeyChar
                            If (Len(fulldisplay)) < 13 Then
                                Display.Text = Trim(fulldisplay)
                            Else
                                Display.Text = Trim(VB.Right(fulldisplay, 13))
                            End If
                        End If
                    Else : eKC = 0
                    End If

                End If
                ' Enter (code 13) with non-numeric text, such as a typed command, is passed to
                ' labelcmd_Click; a numeric display is left alone.
                If valKP = 13 Then
                    If IsNumeric(Display.Text) Then

                    Else
                        labelcmd_Click(nosender, noargs)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles keys that produce no printable character. KeyDown is raised before KeyPress, which
    ''' is why setting eKC here affects the KeyPress for the same Backspace.
    ''' </summary>
    Private Sub Calculator_KeyDown(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.KeyEventArgs
            ) Handles MyBase.KeyDown

        Dim ckEK As Integer

        focuss()

        If eror = 0 Then

            ckEK = e.KeyCode
            Select Case e.KeyCode
                ' eKC has to be set before the KeyPress for this Backspace arrives; otherwise,
                ' with a non-numeric display in dec mode, the Backspace character would be
                ' appended to fulldisplay.
                Case Keys.Back : eKC = 1 : backspace_Click(nosender, noargs)
                Case Keys.Enter
                    ' Enter follows the same rule as code 13 in KeyPress: non-numeric text goes to
                    ' labelcmd_Click.
                    If IsNumeric(Display.Text) Then

                    Else
                        labelcmd_Click(nosender, noargs)
                    End If
                ' F1 and F4 call setmemory_Click and readmemory_Click regardless of dissen, while
                ' F2 and F3 act only when dissen is true.
                Case Keys.F1 : setmemory_Click(nosender, noargs)
                Case Keys.F2 : If dissen Then addmemory_Click(nosender, noargs)
                Case Keys.F3 : If dissen Then submemory_Click(nosender, noargs)
                Case Keys.F4 : readmemory_Click(nosender, noargs)
                Case Keys.Insert : Savetape_Click(nosender, noargs)
                Case Keys.Delete : labelcmd_Click(nosender, noargs)
                Case Keys.F5 : If dissen Then X2function_Click(nosender, noargs)
                Case Keys.F6 : If dissen Then squareroot_Click(nosender, noargs)
                Case Keys.F7 : If dissen Then inverse_Click(nosender, noargs)
                Case Keys.F8 : If dissen Then ythpower_Click(nosender, noargs)
                Case Keys.Prior : If dissen Then selectMem_Click(nosender, noargs)
                Case Keys.Next : If dissen Then memdown_Click(nosender, noargs)
                ' Home calls three handlers in a row, and End calls their three reverse handlers,
                ' so one key steps trigonometry, conversion and constant selections together.
                Case Keys.Home
                    If dissen Then

                        trigonometry_Click(nosender, noargs)
                        ConversionAdv_Click(nosender, noargs)
                        cnstadv_Click(nosender, noargs)
                    End If
                Case Keys.End
                    If dissen Then

                        trigback_Click(nosender, noargs)
                        conversionreverse_Click(nosender, noargs)
                        cnstntreverse_Click(nosender, noargs)
                    End If
                Case Keys.F9 : If dissen Then konstant_Click(nosender, noargs)
                Case Keys.F10 : If dissen Then mean_Click(nosender, noargs)
                Case Keys.F11 : If dissen Then regression_Click(nosender, noargs)
                Case Keys.F12 : If dissen Then multipleregression_Click(nosender, noargs)
                ' Escape calls Exit_Renamed_Click without checking dissen.
                Case Keys.Escape : Exit_Renamed_Click(nosender, noargs)

            End Select

        End If


    End Sub

End Class
