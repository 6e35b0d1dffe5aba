' Cycles the trig function selector, squares the displayed value in the current base or complex
' mode, toggles its sign, prepares the display for digit entry, and saves memory to a file before
' quitting. The handlers share form state, above all eror, operationexecute, digitcount, memread
' and Display.Text: X2function and plusminus read the display and write their result back to it,
' and inputsupport resets the entry flags that X2function sets. Exit2 saves memory, then runs the
' normal exit path, which clears the display and the list before ending the process.
Option Strict Off
Option Explicit On
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Moves trigfunction.Text one step around a fixed ring of fifteen names, with cot wrapping
    ''' back to cos; for example "tan" becomes "cos-1". Each match jumps to end1 so that the new
    ''' text is not matched again by a later line. Text matching no name stays as it is but is still
    ''' copied to trigfunctionhold.
    ''' </summary>
    Private Sub trigonometry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles trigonometry.Click
        If eror Then Exit Sub
        Dim hldr As String
        hldr = (trigfunction.Text)

        If hldr = "cos" Then trigfunction.Text = "sin" : GoTo end1
        If hldr = "sin" Then trigfunction.Text = "tan" : GoTo end1
        If hldr = "tan" Then trigfunction.Text = "cos-1" : GoTo end1
        If hldr = "cos-1" Then trigfunction.Text = "sin-1" : GoTo end1
        If hldr = "sin-1" Then trigfunction.Text = "tan-1" : GoTo end1
        If hldr = "tan-1" Then trigfunction.Text = "cosh" : GoTo end1
        If hldr = "cosh" Then trigfunction.Text = "sinh" : GoTo end1
        If hldr = "sinh" Then trigfunction.Text = "tanh" : GoTo end1
        If hldr = "tanh" Then trigfunction.Text = "csh-1" : GoTo end1
        If hldr = "csh-1" Then trigfunction.Text = "snh-1" : GoTo end1
        If hldr = "snh-1" Then trigfunction.Text = "tnh-1" : GoTo end1
        If hldr = "tnh-1" Then trigfunction.Text = "sec" : GoTo end1
        If hldr = "sec" Then trigfunction.Text = "csc" : GoTo end1
        If hldr = "csc" Then trigfunction.Text = "cot" : GoTo end1
        If hldr = "cot" Then trigfunction.Text = "cos"
end1:

        trigfunctionhold = trigfunction.Text
        equal.Focus()

    End Sub


    ''' <summary>
    ''' Squares the displayed operand, writes the result back to the display and logs "operand (=
    ''' result)" to the list. Any validation failure exits early with operationexecute set, so the
    ''' next digit starts a fresh number.
    ''' </summary>
    Private Sub X2function_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles X2function.Click
        Dim responseima As String

        If eror Then GoTo end1
        ' In TIM mode with TIMlock at 0, hmstosecs runs before the value is checked or squared.
        If BASEset.Text = "TIM" And TIMlock = 0 Then hmstosecs()

        fixdecimal()
        If operation = "i" Then Exit Sub

        If scrll Then
            scrll = -1
            mean_Click(mean, New System.EventArgs())
        End If

        response = 0
        ' A zero from qualify means the display text was rejected, so "Re-enter." replaces it.
        response = qualify(Display.Text)

        If response = 0 Then
            Display.Text = "Re-enter."
            operationexecute = 1
            decimalcount = 0
            Exit Sub
        End If

        check100()
        If goeror = 2 Then
            operationexecute = 1
            decimalcount = 0
            Exit Sub
        End If


        pii = 0
        If runningtotal = 1 Then
            oppar = 0
        Else
            oppar = 2
        End If

        ' runner keeps the operand text for the list entry, and runner2 receives the result text
        ' in each base branch.
        runner = Display.Text

        Select Case BASEset.Text

            Case Is = "hex"
                ' The operand is converted to a number with base 16, squared with ^, and converted
                ' back to text in the same base.
                Display.Text = dechex((hexdec(Display.Text, 16)) ^ 2, 16)
                runner += " hex"
                runner2 = Display.Text + " hex"


            Case Is = "bin"
                ' Binary and octal both go through octdec and decoct, with only the base argument,
                ' 2 or 8, telling them apart.
                Display.Text = decoct((octdec(Display.Text, 2)) ^ 2, 2)
                runner += " bin"
                runner2 = Display.Text + " bin"


            Case Is = "oct"
                Display.Text = decoct((octdec(Display.Text, 8)) ^ 2, 8)
                runner += " oct"
                runner2 = Display.Text + " oct"


            Case Is = "dec"

                ' In complex mode the value is passed as both arguments of complexFUNCTION with
                ' code 3. Polar input is converted to rectangular first and the result converted
                ' back to polar.
                If iACTIVE = 1 Or pACTIVE = 1 Then
                    If iACTIVE = 1 Then
                        runner2 = complexFUNCTION(Display.Text, Display.Text, 3)
                    Else
                        responseima = POLtoREC(Display.Text)
                        runner2 = complexFUNCTION(responseima, responseima, 3)
                        runner2 = RECtoPOL(runner2)
                    End If
                    Display.Text = runner2
                    runner2 = processcomplex(runner2)
                Else
                    ' Plain real square: "-3" becomes "9".
                    Display.Text = CStr(CDbl(Display.Text) ^ 2)
                    processnumber(Display.Text)
                    runner2 = stump
                End If


        End Select

        ' A list entry is written only while rgon is 0. It gets a "K" prefix when konstanttrap is
        ' set, and the memory register number when the operand came from memory.
        If rgon = 0 Then
            If konstanttrap = 0 Then
                If memread = 0 Then
                    liste(operation & "d  " & runner & "   (= " & runner2 & ")")
                Else
                    memred = "  (m" & Str(memset) & ")"
                    liste(operation & "d  " & runner & memred & "   (= " & runner2 & ")")
                End If
            Else
                liste("K" & operation & "d  " & runner & "   (= " & runner2 & ")")
            End If
            preprint = 1
        End If


        memread = 0
        memred = ""
        operationexecute = 1
        decimalcount = 0
        digitcount = 1
        equalsign = 1

        ' expbox runs only for a real value in decimal mode.
        If Not BASEset.Text = "dec" Then GoTo end1
        If pACTIVE = 0 Then
            If iACTIVE = 0 Then
                expbox()
            End If
        End If

end1:


        equal.Focus()

    End Sub

    ''' <summary>
    ''' Toggles the sign of the number being entered, or of the imaginary or angle part in complex
    ''' or polar mode.
    ''' </summary>
    Private Sub plusminus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles plusminus.Click
        Dim responseima As String
        Dim holdtext As String

        If eror Then GoTo end1
        Dim snack As Short


        Display.Text = Trim(Display.Text)
        wiidth = Len(Display.Text)
        holdtext = Trim(Display.Text)

        If Microsoft.VisualBasic.Left(Display.Text, 1) = "." Then Display.Text = "0" + Display.Text

        If iLOCK = 0 And pLOCK = 0 Then
            Dim wumpap As Double
            wumpap = Val(Display.Text)

            ' wiidth was measured before any "0" was added, so it only matches the text in this
            ' branch when no prefix was added. A zero value is left for the partial-entry cases
            ' below.
            If wumpap > 0 Then
                Display.Text = "-" & Display.Text
            ElseIf wumpap < 0 Then
                Display.Text = Microsoft.VisualBasic.Right(Display.Text, wiidth - 1)
            End If


            ' Partial entries with no numeric value toggle through fixed pairs: "" and "-", and
            ' "." or "0." and "-.". Each case except "-" calls inputsupport first so that the
            ' entry state is reset.
            Select Case Display.Text

                Case ""
                    inputsupport()
                    Display.Text = "-"

                Case "-"
                    Display.Text = ""

                Case "-."
                    inputsupport()
                    Display.Text = "."

                Case ".", "0."
                    inputsupport()
                    Display.Text = "-."

            End Select
        Else
            ' Splits at the first "i" or "\" and toggles the sign of the part after it. For
            ' example, polar "5\30" becomes "5\ -30", and pressing again turns "-30" back into
            ' "30". Rectangular text gets "-" with no space.
            For j = 1 To wiidth
                If Mid(Display.Text, j, 1) = "i" Or Mid(Display.Text, j, 1) = "\" Then
                    responseima = Trim(Microsoft.VisualBasic.Left(Display.Text, j))
                    holdtext = Trim(Microsoft.VisualBasic.Right(Display.Text, wiidth - j))
                    If Microsoft.VisualBasic.Left(holdtext, 1) = "." Then holdtext = "0" + holdtext
                    snack = Len(holdtext)

                    If Not Microsoft.VisualBasic.Left(holdtext, 1) = "-" Then

                        If iLOCK = 1 Then
                            Display.Text = responseima & "-" & holdtext
                        Else
                            Display.Text = responseima & " -" & holdtext
                        End If
                    Else
                        Display.Text = responseima & Microsoft.VisualBasic.Right(holdtext, snack - 1)
                    End If

                    Exit For
                End If
            Next
        End If

end1:
        equal.Focus()

    End Sub

    ''' <summary>
    ''' If the EULA box is unchecked, sets eror so that the other handlers exit at once. Otherwise
    ''' it clears the display whenever a finished result, an executed operation or a zero digitcount
    ''' means a new number is starting.
    ''' </summary>
    Private Sub inputsupport()
        If Not EULA1.EULAaccept.Checked Then
            eror = 1
            Display.Text = ""
            Exit Sub
        End If

        memread = 0
        If finished = 1 Then
            zero()
            finished = 0
        End If


        If operationexecute = 1 Then
            Display.Text = ""
            operationexecute = 0
        End If

        If digitcount = 0 Then Display.Text = ""
        digitcount = digitcount + 1
        follower = 0
        preprint = 0
        ' Under Option Strict Off the string "false" is converted to the Boolean False.
        ebox.Visible = "false"

        equal.Focus()

    End Sub

    ''' <summary>
    ''' Clears the display, switches the time stamp off through its own click handler if it is
    ''' checked, clears the list, and then End stops the whole process.
    ''' </summary>
    Private Sub Exit_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exit_Renamed.Click
        Call clear_Click(nosender, noargs)
        If TimeStampPostLabel.Checked = True Then
            Call TimeStampPostLabel_Click(nosender, noargs)
            TimeStampPostLabel.Checked = False
        End If
        ClearList_Click(ClearList, New System.EventArgs())
        End
    End Sub

    ''' <summary>
    ''' Writes memory to ptc data.txt before going through the normal exit path.
    ''' </summary>
    Private Sub Exit2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Exit2.Click
        SaveMemory_Click(nosender, noargs)
        Exit_Renamed_Click(nosender, noargs)
        End
    End Sub

    ''' <summary>
    ''' Writes memory on file number 1 to a file the user picks, then lists the bare file name. An
    ''' error while opening or writing jumps to randy.
    ''' </summary>
    Private Sub SaveMemoryTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveMemoryTo.Click
        Dim gogo As String
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            On Error GoTo randy
            FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
            Call savememoryguts()
            On Error GoTo 0
            gogo = getfileonly(SaveFileDialog1.FileName)
            Call liste(gogo)
        End If
        ' Runs on cancel as well; FileClose with no arguments closes every file opened with
        ' FileOpen.
        FileClose()
        equal.Focus()
        Exit Sub
randy:
        Display.Text = "No C: or other drive"
        FileClose()
    End Sub


    ''' <summary>
    ''' Saves memory to ptc data.txt in spath, moving any earlier file of that name to a dated name
    ''' first.
    ''' </summary>
    Public Sub SaveMemory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveMemory.Click
        Dim h As String

        Dim datte As String
        datte = FormatDateTime(Now, DateFormat.GeneralDate)
        h = "Memory-" & datte & ".txt"
        x = Len(h)
        ' Every "/", ":" or space from the third character on becomes "-", so the date text can be
        ' used in a file name.
        For j = 3 To x
            If Mid(h, j, 1) = "/" Or Mid(h, j, 1) = ":" Or Mid(h, j, 1) = " " Then
                Mid$(h, j, 1) = "-"
            End If
        Next

        ' An earlier "ptc data.txt" keeps its dated name h. If that rename fails for any reason,
        ' the jump to badfile skips writing the new file.
        On Error GoTo badfile

        If System.IO.File.Exists(spath & "ptc data.txt") Then Rename(spath & "ptc data.txt", spath & h)
        On Error GoTo 0
        FileOpen(1, spath & "ptc data.txt", OpenMode.Output)

        Call savememoryguts()

        Call liste("ptc data.txt")
        FileClose()
        equal.Focus()
        Exit Sub

badfile: Display.Text = "No C: drive"

    End Sub

End Class
