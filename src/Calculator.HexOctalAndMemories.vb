' Converts numbers between decimal and digit strings in another base, and handles the statistics
' button and the ten memory slots of the calculator form. hexdec reads a digit string in the given
' base and returns its decimal value. decoct and dechex go the other way, appending ".X" when a
' fractional part was left unconverted. The memory handlers share the form-level memset index, the
' memory() text array and the memcolor() tag array, and memcolorset colours the Mem list from that
' tag. Every click handler does nothing while eror is nonzero, and the error path in
' addmemory_Click sets eror to 1.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Works from the rightmost character leftwards, giving each digit the weight base^(length2 -
	''' i). For example, "1F" in base 16 gives 15*16^0 + 1*16^1 = 31. A leading "-" is stripped
	''' first and the sign is applied to the total at the end.
	''' </summary>
	Public Function hexdec(ByVal dsplytext, ByVal base) As Object
		
		dsplytext = Trim(dsplytext)
		length2 = Len(dsplytext)
		answer2 = 0
        Dim tmp As String
        Dim negflag As Integer = 0
		If VB.Left(dsplytext, 1) = "-" Then
			' length2 must be recomputed after dropping the sign, because it sets both the loop
			' start and every digit's weight.
			dsplytext = VB.Right(dsplytext, length2 - 1)
			length2 = Len(dsplytext)
			negflag = 1
		End If
		i = length2
        Do While i >= 1
            tmp = Mid(dsplytext, i, 1)
            Dim digit As Integer
            Select Case tmp
                Case "1"
                    digit = 1
                Case "2"
                    digit = 2
                Case "3"
                    digit = 3
                Case "4"
                    digit = 4
                Case "5"
                    digit = 5
                Case "6"
                    digit = 6
                Case "7"
                    digit = 7
                Case "8"
                    digit = 8
                Case "9"
                    digit = 9
                Case "A"
                    digit = 10
                Case "B"
                    digit = 11
                Case "C"
                    digit = 12
                Case "D"
                    digit = 13
                Case "E"
                    digit = 14
                Case "F"
                    digit = 15
                Case "0"
                    digit = 0
            End Select
            answer2 = answer2 + (digit * base ^ (length2 - i))
            i = i - 1
        Loop
        If negflag = 1 Then
            ' The sign is put back by building the text "-31" and reading it back with Val, rather
            ' than by multiplying.
            answer2 = Val("-" & Trim(Str(answer2)))
            negflag = 0
        End If
        hexdec = answer2

    End Function
    ''' <summary>
    ''' Reads the class-level exp, not the locals named exp that decoct and dechex declare.
    ''' </summary>
    Function mexp() As Object
        mexp = Abs(exp)
    End Function
    ''' <summary>
    ''' The sign is removed first so that the digit loop only sees a non-negative value, and it is
    ''' prefixed to the result at the end.
    ''' </summary>
    Public Function decoct(ByVal dsplytext, ByVal base) As Object
        Dim test As String
        Dim thenum As Double
        Dim exp As Integer
        Dim negflag As Integer = 0
        'test for negative
        If Val(dsplytext) < 0 Then
            dsplytext = Trim(Str(Val(dsplytext) * -1))
            negflag = 1
        End If
        'original text put into striing
        striing = dsplytext
        'find length of input number
        length2 = Len(dsplytext)
        'convert and store
        thenum = 0
        'pick an exponent high enough
        'to start converting from
        callanswer5 = 0
        ' Finds the smallest exp with base^exp greater than the value; the digits then run from
        ' exp-1 down to 0. For 100 in base 8 the loop stops at exp=3, because 8^3=512.
        exp = 0
        Do While base ^ exp <= Abs(Val(dsplytext))
            exp = exp + 1
        Loop
        test = ""
        For i = exp - 1 To 0 Step -1
            ' Each pass takes the whole count of base^i and subtracts it back out. For 100 in base
            ' 8: 100/64 gives 1 with 36 left, 36/8 gives 4 with 4 left, and the last pass gives 4,
            ' so the result is "144".
            thenum = Int(Val(dsplytext) / (base ^ i))
            test = test & Trim(Str(thenum))
            dsplytext = Str(Val(dsplytext) - (thenum * (base ^ i)))
        Next i
        'this sets the point
        If callanswer5 <> 0 Then
            dsplytext = VB.Right(dsplytext, length2 - callanswer5)
            For i = callanswer + 1 To length2
                test = test & Trim(Str((base * Val(dsplytext)) / (10 ^ (length2 - callanswer5 + 1))))
            Next i
        End If
        ' Anything still left after the units digit is a fraction this loop cannot express, so it
        ' is marked with ".X" instead.
        If Val(dsplytext) > 0 Then
            test = test & ".X"
        End If
        If negflag = 1 Then
            test = "-" & Trim(test)
            negflag = 0
        End If
        ' An input of zero never enters the digit loop, so the empty result is replaced with "0".
        If test = "" Then test = "0"
        decoct = test
    End Function
    ''' <summary>
    ''' Uses the same power-search and subtraction as decoct, but maps each digit value 0-15 to a
    ''' character through the Select. For example, 255 in base 16 gives exp=2, then 255/16 gives 15
    ''' ("F") with 15 left, then 15 gives "F", so the result is "FF".
    ''' </summary>
    Public Function dechex(ByVal dsplytext, ByVal base) As Object
        Dim test As String
        Dim thenum As Integer
        Dim exp As Integer
        Dim negflag As Integer = 0
        Dim tmp As String

        'test for negative
        If Val(dsplytext) < 0 Then
            dsplytext = Trim(Str(Val(dsplytext) * -1))
            negflag = 1
        End If
        exp = 0
        Do While base ^ exp <= Abs(Val(dsplytext))
            exp = exp + 1
        Loop
        test = ""
        For i = exp - 1 To 0 Step -1
            ' thenum is an Integer, so the Int result is stored as a whole digit value before the
            ' Select maps it.
            thenum = Int(Val(dsplytext) / (base ^ i))
            Select Case thenum
                Case 1
                    tmp = "1"
                Case 2
                    tmp = "2"
                Case 3
                    tmp = "3"
                Case 4
                    tmp = "4"
                Case 5
                    tmp = "5"
                Case 6
                    tmp = "6"
                Case 7
                    tmp = "7"
                Case 8
                    tmp = "8"
                Case 9
                    tmp = "9"
                Case 10
                    tmp = "A"
                Case 11
                    tmp = "B"
                Case 12
                    tmp = "C"
                Case 13
                    tmp = "D"
                Case 14
                    tmp = "E"
                Case 15
                    tmp = "F"
                Case 0
                    tmp = "0"
            End Select
            test = test & tmp
            dsplytext = Str(Val(dsplytext) - (thenum * (base ^ i)))
        Next i
        If Val(dsplytext) > 0 Then
            test = test & ".X"
        End If
        If negflag = 1 Then
            test = "-" & Trim(test)
            negflag = 0
        End If
        If test = "" Then test = "0"
        dechex = test
    End Function
	
	''' <summary>
	''' The same button has two roles: in hex mode it types the digit E, and in dec mode it steps
	''' through the statistics choices.
	''' </summary>
	Private Sub mean_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mean.Click
		
		If eror = 0 Then
			If Not IsNumeric(Display.Text) And Not Display.Text = "" And BASEset.Text <> "hex" Then Exit Sub
			' In hex mode the click appends an E digit and skips everything about statistics.
			If BASEset.Text = "hex" Then inputsupport() : Display.Text = Display.Text & "E" : Exit Sub
			If BASEset.Text <> "dec" Then Exit Sub
			If blocker <> 0 Then Exit Sub
            ' scrll runs 1 through 6 and then wraps to 0. Each value sets both the button caption
            ' and getmean.
            If BASEset.Text = "dec" Then scrll = scrll + 1
            If scrll >= 7 Then scrll = 0
            Select Case scrll
                Case 6
                    mean.Text = "mde" : getmean = 6
                Case 5
                    mean.Text = "med" : getmean = 5
                Case 4
                    mean.Text = "rms" : getmean = 4
                Case 3
                    mean.Text = "s" : getmean = 3
                Case 2
                    mean.Text = "s2" : getmean = 2
                Case 1
                    mean.Text = "µ" : getmean = 1
                Case 0
                    mean.Text = "stat" : getmean = 0
            End Select

			meanhold = mean.Text
			' The stored values are listed through liste only once, with "+ " before every entry
			' after the first. lockout=1 stops the list from being sent again on later clicks
			' while it stays set.
			If meancount > 0 Then
				If lockout = 0 Then
					For iii = 1 To meancount
						If iii = 1 Then
                            liste("  " & meendata(iii))
						Else
							liste("+ " & meendata(iii))
						End If
					Next iii
					Display.Text = ""
					showdata = 0
					lockout = 1
				End If
			End If
		End If
		equal.Focus()

	End Sub
	
	
	''' <summary>
	''' Picks a memory slot directly, when the display holds exactly one numeric character, that is
	''' a digit 0-9. The slot's contents are then shown and the display is cleared.
	''' </summary>
	Private Sub pickmem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pickmem.Click
		If eror = 0 Then
			If IsNumeric(Display.Text) And Len(Trim(Display.Text)) = 1 Then
				memset = Val(Display.Text)
				lblMemory.Text = "Memory - " & Trim(Str(memset))
                Mem.Items.Clear()
                Mem.Items.Add("  " & Format(memory(memset), ""))
                memcolorset(memcolor(memset))
                Display.Text = ""
            End If
        End If
    End Sub
	
	''' <summary>
	''' Steps memset through 1, 2, ... 9 and then back to 0, and refreshes the Mem list for the new
	''' slot.
	''' </summary>
	Private Sub selectMem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles selectMem.Click
		Select Case memset
			Case 0
				lblMemory.Text = "Memory - 1"
				memset = 1
			Case 1
				lblMemory.Text = "Memory - 2"
				memset = 2
			Case 2
				lblMemory.Text = "Memory - 3"
				memset = 3
			Case 3
				lblMemory.Text = "Memory - 4"
				memset = 4
			Case 4
				lblMemory.Text = "Memory - 5"
				memset = 5
			Case 5
				lblMemory.Text = "Memory - 6"
				memset = 6
			Case 6
				lblMemory.Text = "Memory - 7"
				memset = 7
			Case 7
				lblMemory.Text = "Memory - 8"
				memset = 8
			Case 8
				lblMemory.Text = "Memory - 9"
				memset = 9
			Case 9
				lblMemory.Text = "Memory - 0"
				memset = 0
		End Select
		Mem.Items.Clear()
        memcolorset(memcolor(memset))
        ' Currency memories hold text that is already money-formatted, so they are shown as
        ' stored; other tags go through Format.
        If memcolor(memset) = "Cur" Then
            Mem.Items.Add("  " & memory(memset))
        Else
            Mem.Items.Add("  " & Format(memory(memset), ""))
        End If
        equal.Focus()

    End Sub

    ''' <summary>
    ''' Maps a memory's tag to the Mem background colour. Any tag not listed leaves the current
    ''' colour unchanged.
    ''' </summary>
    Public Sub memcolorset(ByVal base)
        Select Case base
            Case "oct"
                Mem.BackColor = Color.LightSalmon
            Case "bin"
                Mem.BackColor = Color.Yellow
            Case "hex"
                Mem.BackColor = Color.PowderBlue
            Case "dec"
                Mem.BackColor = Color.White
            Case "TIM"
                Mem.BackColor = Color.Lime
            Case "Cur"
                Mem.BackColor = Color.Thistle
        End Select
    End Sub

    Private Sub setmemory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles setmemory.Click
        If eror = 0 Then
            Dim template, pattern As String
            Dim length As Short
            'stores the length of the display text
            length = Len(Display.Text)
            'checks for presence of i (the unknown in substitution formula for memory )
            Dim tmp As Short
            ' A nonzero findpos2 result is used as the position of "i". It is kept only if the
            ' text before it is numeric; an "i" in the first position leaves an empty prefix,
            ' which fails IsNumeric.
            tmp = findpos2(Display.Text, "i")
            If tmp <> 0 Then
                If IsNumeric(Microsoft.VisualBasic.Left(Display.Text, tmp - 1)) Then
                Else
                    tmp = 0
                End If
            End If
            ' Text starting with ":", "@" or "!" skips both the i-formula and the polar checks.
            If VB.Left(Trim(Display.Text), 1) = ":" Or VB.Left(Trim(Display.Text), 1) = "@" Or VB.Left(Trim(Display.Text), 1) = "!" Then
            Else
                'if i is there then do this
                If tmp <> 0 Then
                    template = Microsoft.VisualBasic.Left(Display.Text, tmp - 1)
                    pattern = Microsoft.VisualBasic.Right(Display.Text, length - tmp)
                    If IsNumeric(template) And IsNumeric(pattern) Then
                        ' For example, display text "5i3" is stored as the formula "5 +  i * (3)",
                        ' and the handler exits without changing memcolor.
                        memory(memset) = template & " +  i * (" & pattern & ")"
                        Mem.Items.Clear()
                        Mem.Items.Add(" " & memory(memset))
                        Exit Sub
                    End If
                End If
                ' Any backslash makes the display be stored as a polar value, with a degree sign
                ' added.
                If findpos2(Display.Text, "\") Then
                    memory(memset) = Display.Text & "°  polar"
                    Mem.Items.Clear()
                    Mem.Items.Add(" " & memory(memset))
                    Exit Sub
                End If
            End If
            'if fulldisplay isnt empty and Display is not
            'setup with the 3 alternate bases then do this
            If fulldisplay <> "" Then
                If VB.Left(Trim(Display.Text), 1) = ":" Or VB.Left(Trim(Display.Text), 1) = "@" Or VB.Left(Trim(Display.Text), 1) = "!" Then
                Else
                    Display.Text = fulldisplay
                    fulldisplay = ""
                End If
            End If
            check100()
            ' goeror=2 from check100 aborts the store before memory is touched.
            If goeror = 2 Then operationexecute = 1 : decimalcount = 0 : Exit Sub
            'all numbers must be in dec before being put into
            'memory, unless it is an octal, hex or bin number
            If BASEset.Text <> "TIM" Then
                memory(memset) = Trim(Display.Text)
            Else
                ' In TIM mode the value goes through hmstosecs and uncombtime, and the resulting
                ' hmstime text is what gets stored. A zero sectime clears both the display and the
                ' memory.
                hmstosecs()

                uncombtime(Display.Text)
                Display.Text = hmstime

                memory(memset) = Trim(hmstime)
                'if number after command is typed
                'not really necessary
                If Val(sectime) = 0 Then Display.Text = "" : memory(memset) = ""
            End If

            'if memory contains number then
            If memory(memset) <> "" Then
                'if display setup for alternate bases do this
                If VB.Left(Display.Text, 1) = ":" Or VB.Left(Display.Text, 1) = "!" Then
                    memcolor(memset) = "dec"
                    memcolorset("dec")
                    memory(memset) = Display.Text
                    Mem.Items.Clear()
                    Mem.Items.Add(" " & memory(memset))
                    Exit Sub
                ElseIf VB.Left(Display.Text, 1) = "@" Then
                    memcolor(memset) = "dec"
                    memcolorset("dec")
                    memory(memset) = Display.Text
                    Mem.Items.Clear()
                    Mem.Items.Add(" " & memory(memset))
                    Exit Sub
                ElseIf Label4.Text <> "Currency" Then
                    memcolor(memset) = BASEset.Text
                    memcolorset(memcolor(memset))
                Else
                    memcolor(memset) = "Cur"
                    memcolorset("Cur")
                    ' Currency values are stored already passed through money, which is why
                    ' selectMem_Click shows "Cur" memories without Format.
                    If IsNumeric(memory(memset)) Then memory(memset) = money(memory(memset))
                End If
            Else
                memcolor(memset) = "dec"
                memcolorset("dec")
                memory(memset) = ""
            End If
            memorylabel(memset) = ""
            Mem.Items.Clear()
            Mem.Items.Add(" " & memory(memset))
            digitcount = 0
            ' Non-numeric leftovers are cleared, except in hex mode, where letters are valid
            ' digits, and in TIM mode.
            If Not IsNumeric(Display.Text) Then
                If BASEset.Text <> "hex" And BASEset.Text <> "TIM" Then Display.Text = "" : fulldisplay = ""
            End If
        End If
        equal.Focus()
    End Sub


    ''' <summary>
    ''' Returns the 1-based position of the first occurrence of part in fullstrng, after trimming
    ''' both, or 0 if there is none. For example, "abcd" and "cd" give 3. An empty part also gives
    ''' 0, since no single character equals an empty string.
    ''' </summary>
    Function stringsearch(ByVal fullstrng, ByVal part) As Object
        fullstrng = Trim(fullstrng)
        part = Trim(part)
        Dim lengthfull As Integer
        Dim lengthpart As Integer
        'get the lengths of full string and part
        'searched for
        lengthfull = Len(fullstrng)
        lengthpart = Len(part)
        'if the lengthpart is greater than lengthfull
        'then put the answer equal to "0" and exit
        'system
        If lengthpart > lengthfull Then
            stringsearch = 0
            Exit Function
        End If
        'do a combination check and see if the part
        'is in the full string
        For i = 1 To lengthfull
            If Mid(fullstrng, i, 1) = Mid(part, 1, 1) Then
                For j = 0 To lengthpart - 1
                    If Mid(fullstrng, i + j, 1) = Mid(part, j + 1, 1) Then
                    Else
                        ' A mismatch jumps to the remaining-length test, so the search moves on to
                        ' the next starting position.
                        GoTo 2
                    End If
                Next j
                stringsearch = i
                Exit Function
            End If
2:          If lengthfull - i < lengthpart Then stringsearch = 0 : Exit Function
        Next i
        stringsearch = 0
    End Function
	''' <summary>
	''' Adds to the current memory, but only for memories tagged "dec" or "Cur". Memories holding
	''' "!" or "@" text are left alone.
	''' </summary>
	Private Sub addmemory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles addmemory.Click
		'if the memory set for constants then exit
		'sub
        
        Dim amd1, amd2 As String
		If eror = 0 Then
            If memcolor(memset) = "dec" Or memcolor(memset) = "Cur" Then
            Else
                Exit Sub
            End If
            'if the memory is "!" or "@" then exit sub
            If Trim(VB.Left(memory(memset), 1)) = "!" Or Trim(VB.Left(memory(memset), 1)) = "@" Then Exit Sub
			On Error GoTo err_Renamed
            If IsNumeric(memory(memset)) And Not memory(memset) = "" Then
                amd1 = "yes"
            Else
                amd1 = "no"
            End If
            response = 0
            ' A response of 0 from qualify makes the display text be appended to the memory text,
            ' separated by a space, rather than added numerically.
            response = qualify(Display.Text)
            'if response=0 then error free
            If response = 0 Then
                'if memory qualifies as a number, then wack command
                'and pattern on in
                If amd1 = "no" Then
                    memory(memset) = memory(memset) & " " & Display.Text
                    Display.Text = ""
                    fulldisplay = ""
                Else
                    memory(memset) = memory(memset) & " " & Trim(Display.Text)
                    Display.Text = ""
                    fulldisplay = ""
                End If
            Else
                'test to see if memory location has a
                'qualifier for addition
                If amd1 = "yes" Then
                    check100()
                    If goeror = 2 Then operationexecute = 1 : decimalcount = 0 : Exit Sub
                    'add the two
                    amd2 = Str(CDbl(memory(memset)) + CDbl(Display.Text))
                    'send answer to output and format
                    processnumber(amd2)
                    'test if memory setup for money conversion
                    'if so remove format and return
                    'close money format
                    If memcolor(memset) = "Cur" Then
                        ' Currency memories set openmoney before stump is passed to money.
                        openmoney = 1
						memory(memset) = money(stump)
					Else
						memory(memset) = stump
					End If
				Else
					' A memory that is not a plain number is combined with the display through
					' disnummemstng in "add" mode.
					addorsub = "add"
                    disnummemstng(addorsub)
                End If
            End If
            'display the memory setting
            Mem.Items.Clear()
            Mem.Items.Add(" " & memory(memset))
            On Error GoTo 0
        End If
        equal.Focus()
        Exit Sub
' Any run-time error shows "Error", hides ebox and sets eror to 1, which makes every handler here
' ignore clicks.
err_Renamed:
        Display.Text = "Error"
        ebox.Visible = CBool("false")
        eror = 1
    End Sub
End Class
