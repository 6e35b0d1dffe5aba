' Replays a stored equation through the calculator's own button handlers, so a user-defined
' function is evaluated exactly as if its keys had been pressed. runuserfunction drives the
' exchange over several calls: it logs the equation, prompts for X and optionally Y, then walks
' the equation token by token and hands each token to engine. Prompting state is kept in shared
' fields such as lockout2, lockout3, cycle and operationexecute. engine turns each token into one
' handler click, with stripwords pulling numbers out of memory slots and processjump/clearjumps
' applying pending sign or jump tokens around operators. When evaluation ends, the result in stump
' is listed as a table row or a labelled line, and the display goes back to "input X".
Option Strict Off
Option Explicit On 
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Maps a single digit character to its digit button; any other value is ignored.
	''' </summary>
	Sub formulaengine(ByVal character As Object)
		Dim d As Object
		d = character
		If d = "0" Then
			bttn0_Click(nosender, noargs)
		ElseIf d = "1" Then 
			bttn1_Click(nosender, noargs)
		ElseIf d = "2" Then 
			bttn2_Click(nosender, noargs)
		ElseIf d = "3" Then 
			bttn3_Click(nosender, noargs)
		ElseIf d = "4" Then 
			bttn4_Click(nosender, noargs)
		ElseIf d = "5" Then 
			bttn5_Click(nosender, noargs)
		ElseIf d = "6" Then 
			bttn6_Click(nosender, noargs)
		ElseIf d = "7" Then 
			bttn7_Click(nosender, noargs)
		ElseIf d = "8" Then 
			bttn8_Click(nosender, noargs)
		ElseIf d = "9" Then 
			bttn9_Click(nosender, noargs)
		End If
	End Sub
	Private Sub runuserfunction(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim character, y As String
		Dim s As String
		'working interface
		If lockout3 = 0 Then
			' lockout3 makes this setup run only once, so later calls that deliver X or Y values
			' don't log or reload the equation again.
			lockout3 = 1
			liste(fulldisplay)
			y = fulldisplay
			grabequation()
			' In usercurve mode nothing is logged. Otherwise an empty slot at memset is first
			' filled through setmemory_Click, and the equation is listed only when it differs from
			' the display text already logged, which avoids a duplicate line.
			If ainttog = "usercurve" Then
			ElseIf Trim(memory(memset)) = "" Then 
				setmemory_Click(nosender, noargs)
				If y <> equationstring Then
					liste(equationstring)
				End If
			ElseIf y <> equationstring Then 
				liste(equationstring)
			End If

			' The function uses X, so evaluation stops here with a prompt; the value comes in on
			' the next call.
			If xpresent = 1 Then
				Display.Text = "input X"
				lockout2 = 1
				operationexecute = 1
				decimalcount = 0
				digitcount = 0
				Exit Sub
			End If
		End If
		'end of interface display

		If lockout2 <> 2 Then
			lockout2 = 2
		End If


		' One-variable case: a numeric display becomes X; anything else re-prompts and exits
		' without evaluating.
		If xpresent = 1 And ypresent = 0 Then
			If IsNumeric(Trim(Display.Text)) Then
				x1x1 = Display.Text
			Else
				Display.Text = "input X"
				lockout2 = 1
				operationexecute = 1
				decimalcount = 0
				digitcount = 0
				Exit Sub
			End If
			operationexecute = 1
			decimalcount = 0
			digitcount = 0
		End If

		' The two-variable case takes two calls keyed by cycle. With cycle 0 the display is taken
		' as X, a Y prompt is shown and cycle becomes 1. The next call, with cycle 1, takes Y,
		' resets cycle to 0 and falls through to evaluation.
		If xpresent = 1 And ypresent = 1 And cycle = 0 Then
			If IsNumeric(Display.Text) Then
				x1x1 = Display.Text
				Display.Text = ""
			Else
				lockout2 = 1
				Exit Sub
			End If
			Display.Text = "input Y"
			operationexecute = 1
			decimalcount = 0
			digitcount = 0
			lockout2 = 1
			cycle = 1
			Exit Sub
		End If
		If xpresent = 1 And ypresent = 1 And cycle = 1 Then
			If IsNumeric(Display.Text) Then
				y1y1 = Display.Text
				Display.Text = ""
			Else
				lockout2 = 1
				Exit Sub
			End If
			operationexecute = 1
			decimalcount = 0
			digitcount = 0
			cycle = 0
		End If
		eqnlngth = Len(equationstring)

		' The loop starts at 2, so the first character is skipped. i is reset to lastconsumed
		' after characterassign, so multi-character tokens such as "sin" are stepped over rather
		' than read one letter at a time. The loop ends once "=" has been processed.
		For i As Integer = 2 To eqnlngth
			character = characterassign(equationstring, i)
			i = lastconsumed
			engine(character)
			If character = "=" Then Exit For
		Next 

		' The selected slot steps back one from remembermemory and wraps, so remembermemory 0
		' gives slot 9.
		memset = remembermemory - 1
		If memset = -1 Then memset = 9
		selectMem_Click(nosender, noargs)
		' Curve mode only stores the result in yfromfunction for the caller and writes no output
		' lines.
		If ainttog = "usercurve" Then
			If IsNumeric(Display.Text) Then
				processnumber(Display.Text)
			End If
			yfromfunction = stump
			Exit Sub
		End If

		If xpresent = 1 And ypresent = 1 Then
			super = 0
			If IsNumeric(Display.Text) Then
				processnumber(Display.Text)
			End If
			' In UDF2 the header is written once, guarded by open1, and each call then adds one
			' x/y/z row. Otherwise labelled lines are written, and z is skipped when eror is set.
			If dataactionhold = "UDF2" Then
				If open1 = 0 Then
					open1 = CStr(1)
					liste(" x        y        Z")
					liste("--------------------")
				End If
				liste(x1x1 & "     " & y1y1 & "     " & money(stump))
			Else
				liste("x=" & x1x1 & " y=" & y1y1)
				If eror <> 0 Then
					Exit Sub
				Else
					liste("   z = " & money(stump))
				End If
			End If
			Display.Text = "input X"
			lockout2 = 1
			super = 1
			Exit Sub
		End If

		' memoryX also leads to single-variable output, even when X was not prompted for.
		If xpresent = 1 Or memoryX = 1 Then
			super = 0
			If IsNumeric(Display.Text) Then
				processnumber(Display.Text)
			End If
			yfromfunction = stump
			If dataactionhold = "UDF" Then
				If open1 = 0 Then
					open1 = CStr(1)
					liste("   x        Y")
					liste("----------------")
				End If
				liste(x1x1 & "     " & money(stump))
			Else
				liste("x =" & x1x1)
				If eror <> 0 Then
					Exit Sub
				Else
					liste("   y = " & money(stump))
				End If
			End If
			Display.Text = "input X"
			lockout2 = 1
			super = 1
		End If
	End Sub
	''' <summary>
	''' Returns the first number-like run in memory(position). A run starts at the first digit or
	''' sign, or just after a space that is followed by one, and ends before the next space. For
	''' "area 12.5 m" the space at 5 sets o=6 and the space at 10 sets posit=9, so Mid(...,6,4)
	''' gives "12.5". If no run is found, stripped is never assigned.
	''' </summary>
	Function stripwords(ByVal position As Object)
		Dim o As Short
		Dim posit As Short
		Dim c2 As Short
		Dim c1 As Short
		Dim setfirstnumber As Short
		Dim character As String
		Dim x2 As String
		Dim stripped As String
		Dim lento As Short
		lento = Len(Trim(memory(position)))
		For c1 = 1 To lento
			character = Mid(Trim(memory(position)), c1, 1)
			If character = " " And setfirstnumber = 1 Then
				posit = c1 - 1
				setfirstnumber = 2
				Exit For
			ElseIf character = " " And setfirstnumber = 0 Then 
				x2 = Mid(Trim(memory(position)), c1 + 1, 1)
				If IsNumeric(x2) Or x2 = "-" Or x2 = "+" Then
					o = c1 + 1
					setfirstnumber = 1
				End If
			End If
			If (IsNumeric(character) Or character = "-" Or character = "+") And setfirstnumber = 0 Then
				setfirstnumber = 1
				o = c1
			End If
		Next 
		If setfirstnumber = 1 Then
			stripped = Mid(Trim(memory(position)), o, lento - o + 1)
		ElseIf setfirstnumber = 2 Then 
			stripped = Mid(Trim(memory(position)), o, posit - o + 1)
		End If
		stripwords = stripped
	End Function
	''' <summary>
	''' Each token maps to one handler call. Once eror is nonzero, every token is a no-op.
	''' </summary>
	Sub engine(ByVal character As Object)

		If eror <> 0 Then Exit Sub
		Dim b1 As Short
		Dim ptx As Object
		ptx = character
		' "m" is a memory reference whose slot number is in position. Slots starting with ":", "@"
		' or "!" are not read: a placeholder is shown and memread is flagged instead. With i and p
		' modes off, a slot holding just x or y yields that variable's value. After a trailing i
		' or \ on the display, the slot's number text is appended instead.
		If ptx = "m" Then
			Dim imagination, x7 As String
			x7 = Display.Text
			Display.Text = Trim(position)
			If Strings.Left(Trim(memory(position)), 1) = ":" Or Strings.Left(Trim(memory(position)), 1) = "@" Or Strings.Left(Trim(memory(position)), 1) = "!" Then
				Display.Text = "00000"
				memset = Val(position)
				memread = 1
			ElseIf iACTIVE = 0 And pACTIVE = 0 Then 
				If Trim(memory(position)) = "x" Or Trim(memory(position)) = "X" Then
					inputsupport()
					Display.Text = x1x1
				ElseIf Trim(memory(position)) = "y" Or Trim(memory(position)) = "Y" Then 
					inputsupport()
					Display.Text = y1y1
				Else
					pickmem_Click(nosender, noargs)
					readmemory_Click(nosender, noargs)
				End If
			ElseIf Strings.Right(x7, 1) = "i" Or Strings.Right(Trim(x7), 1) = "\" Then 
				imagination = stripwords(position)
				Display.Text = x7 & imagination
			Else
				pickmem_Click(nosender, noargs)
				readmemory_Click(nosender, noargs)
			End If

			' A zero result is shown as "0.0" and the slot recorded. position and fulldisplay are
			' then cleared so the next reference starts fresh.
			If Val(Display.Text) = 0 Then
				Display.Text = "0.0"
				memset = Val(position)
				memread = 1
			End If

			position = ""
			fulldisplay = ""
			Exit Sub
		End If

		' Named constants and functions set the control's Text to the name its handler expects and
		' then click it. Inverse trig tokens carry a trailing comma that is dropped here.
		If ptx = "e" Then
			constants_Renamed.Text = character
			constants_Renamed_Click(nosender, noargs)

		ElseIf ptx = "pi" Then 
			constants_Renamed.Text = character
			constants_Renamed_Click(nosender, noargs)

		ElseIf ptx = "!" Then 
			Conversion_Renamed.Text = "n!"
			Conversion_Renamed_Click(nosender, noargs)

		ElseIf ptx = "rn" Then 
			constants_Renamed.Text = "rand"
			constants_Renamed_Click(nosender, noargs)

		ElseIf ptx = "x" Then 
			inputsupport()
			Display.Text = x1x1

		ElseIf ptx = "y" Then 
			inputsupport()
			Display.Text = y1y1

		ElseIf ptx = "cos-1," Then 
			trigfunction.Text = "cos-1"
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "sin-1," Then 
			trigfunction.Text = "sin-1"
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "tan-1," Then 
			trigfunction.Text = "tan-1"
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "cosh" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "sinh" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "tanh" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "csc" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "cot" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "sec" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "sin" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "cos" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "tan" Then 
			trigfunction.Text = character
			trigfunction_Click(nosender, noargs)

		ElseIf ptx = "log" Then 
			Conversion_Renamed.Text = "log"
			Conversion_Renamed_Click(nosender, noargs)

		ElseIf ptx = "ln" Then 
			Conversion_Renamed.Text = "ln"
			Conversion_Renamed_Click(nosender, noargs)

		ElseIf ptx = "i" Then 
			Bttni_Click(nosender, noargs)
		ElseIf ptx = "\" Then 
			BttnP_Click(nosender, noargs)
		ElseIf ptx = "0" Then 
			bttn0_Click(nosender, noargs)
		ElseIf ptx = "1" Then 
			bttn1_Click(nosender, noargs)
		ElseIf ptx = "2" Then 
			bttn2_Click(nosender, noargs)
		ElseIf ptx = "3" Then 
			bttn3_Click(nosender, noargs)
		ElseIf ptx = "4" Then 
			bttn4_Click(nosender, noargs)
		ElseIf ptx = "5" Then 
			bttn5_Click(nosender, noargs)
		ElseIf ptx = "6" Then 
			bttn6_Click(nosender, noargs)
		ElseIf ptx = "7" Then 
			bttn7_Click(nosender, noargs)
		ElseIf ptx = "8" Then 
			bttn8_Click(nosender, noargs)
		ElseIf ptx = "9" Then 
			bttn9_Click(nosender, noargs)
		ElseIf ptx = "." Then 
			decimal_Renamed_Click(nosender, noargs)
		ElseIf ptx = "-+" Then 
			plusminus_Click(nosender, noargs)
		ElseIf ptx = "+" Then 
			' Operators and "=" apply any pending jump first, then the operator, then clear the
			' jump fields so they affect only this operator.
			processjump(jump)
			plus_Click(nosender, noargs)
			clearjumps()

		ElseIf ptx = "-" Then 
			processjump(jump)
			minus_Click(nosender, noargs)
			clearjumps()

		ElseIf ptx = "*" Then 
			processjump(jump)
			times_Click(nosender, noargs)
			clearjumps()

		ElseIf ptx = "/" Then 
			processjump(jump)
			divide_Click(nosender, noargs)
			clearjumps()

		ElseIf ptx = "=" Then 
			processjump(jump)
			equal_Click(nosender, noargs)
			clearjumps()

		ElseIf ptx = "^" Then 
			processjump(jump)
			ythpower_Click(nosender, noargs)
			clearjumps()

		ElseIf ptx = "(" Or ptx = "[" Then 
			OP_Click(nosender, noargs)
		ElseIf ptx = "{" Then
			OP_Click(nosender, noargs)
		ElseIf ptx = ")" Or ptx = "]" Then 
			' Closing brackets run processjump on both sides of CP_Click, and the jump fields are
			' cleared only afterwards.
			processjump(jump)
			CP_Click(nosender, noargs)
			processjump(jump)
			clearjumps()
		ElseIf ptx = "}" Then
			processjump(jump)
			CP_Click(nosender, noargs)
			processjump(jump)
			clearjumps()
		ElseIf ptx = "d" Then 
			X2function_Click(nosender, noargs)
		ElseIf ptx = "v" Then 
			inverse_Click(nosender, noargs)
		ElseIf ptx = "q" Then 
			squareroot_Click(nosender, noargs)
		ElseIf ptx = "%" Then 
			percent_Click(nosender, noargs)
		ElseIf ptx = "E" Then 
			exponent_Click(nosender, noargs)
		ElseIf ptx = "E-" Then 
			' "E-" is exponent entry followed by negating the exponent.
			exponent_Click(nosender, noargs)
			negexp_Click(nosender, noargs)
		End If
	End Sub
	''' <summary>
	''' Resets the three pending-jump fields read by processjump.
	''' </summary>
	Sub clearjumps()
		jump = ""
		jump2 = ""
		jump2a = ""
	End Sub
	''' <summary>
	''' jump2a flips the sign before anything else. A non-empty jump is evaluated recursively
	''' through engine. jump2 flips the sign at the end, and when a jump was also applied it first
	''' logs the negated current value, so a stump of 4 logs "cs  -4".
	''' </summary>
	Sub processjump(ByVal jump As Object)
		If jump2a <> "" Then plusminus_Click(nosender, noargs)
		If jump <> "" Then
			engine(jump)
		End If
		If jump2 <> "" Then
			If jump <> "" Then
				processnumber(Display.Text)
				liste("cs  " & Str(-1 * Val(stump)))
			End If
			plusminus_Click(nosender, noargs)
		End If
	End Sub
End Class
