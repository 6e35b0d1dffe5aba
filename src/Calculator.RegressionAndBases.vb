' Handles the form's linear regression key, its number-base cycle, the decimal-places spinner, and
' the about, help and entry-block dialogs, plus the digit-string conversion used when changing
' base. State lives in form-level fields shared with other handlers. Once eror is set, most
' handlers here stop. BASEset.Text and baseincrement track the current base. Xinput and Yinput,
' together with n1, nn and bloat, hold regression pairs across clicks. BASEset_Click steps through
' dec, TIM, oct, bin, hex and back to dec, converting the display at each step, and entering
' currency mode forces a return to dec through that same handler.
Imports System.IO
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Private Sub regression_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles regression.Click
		If eror = 0
			' When a statistics scroll is active, mean_Click is run with scrll set to 7 before the
			' regression input is processed.
			If scrll <> 0 Then
				scrll = 7
				mean_Click(nosender, noargs)
			End If
			' In hex mode this key is the digit F, so it appends F and does no regression; in any
			' base other than dec the key is ignored.
			If BASEset.Text = "hex"
				inputsupport()
				Display.Text = Display.Text & "F"
				Exit Sub
			ElseIf BASEset.Text <> "dec"
				Exit Sub
			End If
			' Capacity doubles until it exceeds n1, so bloat 4 with n1 4 becomes 8, and ReDim
			' Preserve keeps the pairs already stored.
			If bloat <= n1
				Do While bloat <= n1
					bloat = (bloat * 2)
				Loop 
				ReDim Preserve Xinput(bloat)
				ReDim Preserve Yinput(bloat)
			End If
			fixdecimal()
			' The X and Y prompts are not numbers, so they are skipped. A failed qualify or
			' check100 resets entry state so the next digit starts a new number.
			If Display.Text <> ""
				If Display.Text = "input X" Or Display.Text = "input Y"
					Exit Sub
				End If
				response = 0
				response = qualify(Display.Text)
				If response = 0
					Display.Text = "Re-enter."
					operationexecute = 1
					decimalcount = 0
					Exit Sub
				End If
				check100()
				If goeror = 2
					operationexecute = 1
					decimalcount = 0
					Exit Sub
				End If
			End If
			If eror = 0
				rgon = 1
				operation = "reg"
				' The caption Lreg means no session is open. This click only starts one, prints
				' the tape header and arms X input.
				If regression.Text = "Lreg"
					clearcolor()
					regression.BackColor = System.Drawing.Color.LightSteelBlue
					labelcmd.BackColor = System.Drawing.Color.LightSteelBlue
					labelcmd.Text = "line"
					If Label4.Text = "Currency"
					Else
					End If
					regression.Text = "X"
					' nn rises by 0.5 on each X or Y click and n = Int(nn). X1 lands at nn 1.0, Y1
					' at 1.5 and X2 at 2.0, so each X and its Y share one index.
					nn = 0.5
					nudge = 0
					Display.Text = "input X"
					liste("Least Squares Linear Fit")
					liste("==============")
					liste("n       X       Y")
					liste("---------------------")
					' On replay the stored pairs are listed again, and nn is set to n1 + 0.5 so
					' the next X lands at n1 + 1.
					If replay = 1
						For j = 1 To n1
							liste(j & ".    " & Xinput(j) & "    " & money(Yinput(j)))
						Next j
						nn = n1 + 0.5
					End If
					If replay = 1
						replay = 0
						Exit Sub
					End If
					Exit Sub
				Else
					nn = nn + 0.5
					n = Int(nn)
					n1 = n
					inputsupport()
					If regression.Text = "X"
						Xinput(n) = Display.Text
						regression.Text = "Y"
						goregression = 0
						Display.Text = "input Y"
					Else
						Yinput(n) = Display.Text
						regression.Text = "X"
						goregression = 1
						Display.Text = "input X"
						If nudge = 1
							rw = rw - 5
						End If
						liste(n & ".    " & Xinput(n) & "    " & money(Yinput(n)))
						displayXYinput(Xinput(n), Yinput(n))
					End If
					' The fit is recomputed from all pairs, but only after a Y completes a pair
					' and at least two pairs exist.
					If n >= 2 And goregression = 1
						sumXval = 0
						sumXsqrd = 0
						sumXtimesY = 0
						sumYval = 0
						sumYsqrd = 0
						For i = 1 To n
							sumXtimesY = sumXtimesY + CDbl(Xinput(i)) * CDbl(Yinput(i))
							sumXsqrd = sumXsqrd + CDbl(Xinput(i)) ^ 2
							sumYsqrd = sumYsqrd + CDbl(Yinput(i)) ^ 2
							sumXval = sumXval + CDbl(Xinput(i))
							sumYval = sumYval + CDbl(Yinput(i))
						Next i
						xbar = sumXval / n
						ybar = sumYval / n
						Xbarsqrd = xbar ^ 2
						' Slope m = (ΣXY − n·x̄·ȳ)/(ΣX² − n·x̄²). For (1,2),(2,4) this is (10 −
						' 9)/(5 − 4.5) = 2, with intercept 3 − 2·1.5 = 0. A zero denominator means
						' every X is equal, so the fit stops and asks for another X.
						If sumXsqrd - n * Xbarsqrd <> 0
							b = (sumXtimesY - n * xbar * ybar) / (sumXsqrd - n * Xbarsqrd)
						Else
							Display.Text = "m=0.Input X."
							Exit Sub
						End If
						a = ybar - b * xbar
						' processnumber leaves its result in stump, and that text is what gets
						' printed for each statistic.
						processnumber(Str(b))
						bb = stump
						processnumber(Str(a))
						aa = stump
						' The coefficient of determination falls back to 0 when every Y equals the
						' mean. The correlation coefficient falls back to 0 when every X or every
						' Y equals its mean. This avoids a division by zero.
						If sumYsqrd - n * ybar ^ 2 <> 0
							coefdeterm = (a * sumYval + b * sumXtimesY - n * ybar ^ 2) / (sumYsqrd - n * ybar ^ 2)
						Else
							coefdeterm = 0
						End If
						coefdeterm2 = coefdeterm
						If ((sumXsqrd - n * xbar ^ 2) * (sumYsqrd - n * ybar ^ 2)) ^ 0.5 <> 0
							corCOEF = (sumXtimesY - n * xbar * ybar) / ((sumXsqrd - n * xbar ^ 2) * (sumYsqrd - n * ybar ^ 2)) ^ 0.5
						Else
							corCOEF = 0
						End If
						sumDevsY = 0
						For i = 1 To n
							sumDevsY = sumDevsY + (CDbl(Yinput(i)) - ybar) ^ 2
						Next i
						' The standard error divides by n − 2, so it is computed and printed only
						' from three pairs on. Abs keeps the square root's argument non-negative.
						If n >= 3
							standarderror = Math.Abs((sumYsqrd - a * sumYval - b * sumXtimesY) / (n - 2)) ^ 0.5
						End If
						liste("m= " & bb & "   b= " & aa)
						myfunction1 = "line"
						' linefromdata receives the slope and intercept text. nudge = 1 makes
						' every later Y entry lower rw by 5.
						linefromdata(bb, aa, "", "", "", "", "", "", "")
						nudge = 1
						processnumber(Str(standarderror))
						bb = stump
						If n >= 3
							liste("std.er.= " & bb)
						Else
							liste(" ")
						End If
						processnumber(Str(coefdeterm2))
						bb = stump
						liste("coef.det.= " & bb)
						processnumber(Str(corCOEF))
						bb = stump
						liste("cor.coef.= " & bb)
						liste("")
						operation = "reg"
					End If
				End If
			End If
			functionsupport()
		End If
		equal.Focus()
	End Sub
	Private Sub About_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles About.Click
		
		' The owner label shows the stored customer name when one exists. Otherwise it shows the
		' unregistered notice while DAYS is not below -1.
		If CustName2 <> "" Then
			aboutform3.Owner.Text = "Registered to:  " & CustName2
		ElseIf DAYS > -1 
			aboutform3.Owner.Text = "Unregistered version."
		End If
		aboutform3.Text = "Papertape Calculator 3.0 by Robin Vale."
		aboutform3.Title.Text = "PAPERTAPE CALCULATOR 3.0."
		' globalregistered picks both the description text and the caption of the web link label.
		If globalregistered
		aboutform3.DescriptionLabel.Text = "Thank you for registering Papertape Calculator. Your registraion will work for whatever future versions of Papertape Calculator that may be released. Check for updates using the label to the right."
			aboutform3.gotowebsite.Text="HOME"
		Else
			aboutform3.DescriptionLabel.Text = "This calculator is shareware. It will have full functionality for 30 days only. After that, it will have limited functionality (basic calculator function and paper tape only) until registered. Clicking on the label to the right will call up a web site where a registration code can be purchased through PayPal."
			aboutform3.gotowebsite.Text="Buy Code"
		End If
		aboutform3.lblDisclaimer.Text = "This software comes with no warranty of any kind. Us it at your own risk. It is not to be reverse engineered or modified in anyway. It may be freely distributed as is."
		aboutform3.lblVersion.Text = "by Robin Vale. (http://papertape.example/)"
		aboutform3.ShowDialog()
		
		equal.Focus()
	End Sub
	Private Sub chkcurdown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkcurdown.Click
		' Decimal places step down and wrap from 0 to 15. Landing on 2 switches to currency mode.
		Decimalplaces.Text = Str(Val(Decimalplaces.Text) - 1)
		If Val(Decimalplaces.Text) = - 1 Then
			Decimalplaces.Text = "15"
		End If
		If Val(Decimalplaces.Text) = 2
			' Currency mode cannot show an exponent or a non-decimal base, so the display is
			' cleared. Setting baseincrement to 6 makes BASEset_Click step to 7, wrap to 0 and
			' select dec.
			If findpos2(Display.Text, "E") <> 0 Then
				clear_Click(nosender, noargs)
			End If
			If BASEset.Text <> "dec"
				clear_Click(nosender, noargs)
				baseincrement = 6
				BASEset_Click(nosender, noargs)
			End If
			Label4.Text = "Currency"
			Decimalplaces.BackColor = System.Drawing.Color.Thistle
		Else
			Label4.Text = "    Real"
			Decimalplaces.BackColor = System.Drawing.SystemColors.Window
		End If
		equal.Focus()
	End Sub
	Private Sub ChkCurrency_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkcurrency.Click
		' Steps decimal places up, wrapping from 15 to 0, with the same currency handling as
		' chkcurdown_Click.
		Decimalplaces.Text = Str(Val(Decimalplaces.Text) + 1)
		If Val(Decimalplaces.Text) = 16
			Decimalplaces.Text = " 0"
		End If
		If Val(Decimalplaces.Text) = 2 Then
			If findpos2(Display.Text, "E") <> 0 Then
				clear_Click(nosender, noargs)
			End If
			If BASEset.Text <> "dec"
				clear_Click(nosender, noargs)
				baseincrement = 6
				BASEset_Click(nosender, noargs)
			End If
			Label4.Text = "Currency"
			Decimalplaces.BackColor = System.Drawing.Color.Thistle
		Else
			Label4.Text = "    Real"
			Decimalplaces.BackColor = System.Drawing.SystemColors.Window
		End If
		equal.Focus()
	End Sub
	Private Sub ToEntryBlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToEntryBlock.Click
		If eror <> 0 Then
			Exit Sub
		End If
		' The dialog starts with the current memory slot when the display holds a number or
		' nothing, otherwise with the display text.
		If IsNumeric(Trim(Display.Text)) Or  Display.Text = ""
			If memory(memset) <> "" 
				entryblock1.TextBox1.Text = memory(memset)
			End If
		Else
			entryblock1.TextBox1.Text = Display.Text
		End If
		entryblock1.ShowDialog()
		entryblock1.Button1.Tag = ""
		' Button2.Tag reports how the dialog closed. With 0 the text goes to the display, and also
		' to memory if that slot is empty. With 2 it is drawn on the tape image 12 units below the
		' previous title line.
		If entryblock1.Button2.Tag = 0 Then
			fulldisplay = entryblock1.TextBox1.Text
			If memory(memset) = "" Then
				setmemory_Click(nosender, noargs)
			Else
				liste(fulldisplay)
			End If
			fulldisplay = entryblock1.TextBox1.Text
			Display.Text = Trim(fulldisplay)
			operationexecute = 1
			decimalcount = 0
			memread = 0
		End If
		If entryblock1.Button2.Tag = 2 Then
			titlelocation = titlelocation + 12
			Dim eingabe As String
			eingabe = entryblock1.TextBox1.Text
			liste(eingabe)
			PTgraphics.DrawString(eingabe, PTtext2, PTbrush2, 10, titlelocation)
			GRbox.Refresh()
		End If
		' Resetting the tag makes 0 the default for the next time the dialog opens.
		entryblock1.Button2.Tag = 0
	End Sub
	Public Sub Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles help.Click
		' A missing or unreadable documentation file jumps to getout. That shows a message and
		' sets eror, so handlers that check eror stop.
		On Error GoTo getout
		
		instruct1.RichTextBox1.LoadFile(spath & "Papertape Calculator Documentation.rtf")
		
		instruct1.ShowDialog()
		On Error GoTo 0
		equal.Focus()
		Exit Sub
		
getout: 
		Display.Text = "No help file."
		eror = 1
	End Sub
	Public Sub BASEset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BASEset.Click
		If eror <> 0 Then
			Exit Sub
		End If
		If Trim(Display.Text) = "Div. by 0." Then
			Exit Sub
		End If
		scrll = 0
		mean.Text = "stat"
		meanhold = "stat"
		getmean = 0
		' Decimal values above 1e10 are left unconverted and the base does not change.
		If BASEset.Text = "dec" Then
			If Val(Display.Text) > 10000000000.0# Then
				Exit Sub
			End If
		End If
		' Leaving currency, ChkCurrency_Click moves decimals from 2 to 3. currencyrecord remembers
		' to restore 2 when the cycle returns to dec or aborts back to it.
		If Label4.Text = "Currency"
			currencyrecord = 1
			ChkCurrency_Click(nosender, noargs)
		End If
		' The order is 0 dec, 1 TIM, 2 oct, 3 bin, 4 hex, then back to 0. Each case converts from
		' the base shown just before it.
		baseincrement = baseincrement + 1
		If baseincrement >= 5 Then
			baseincrement = 0
		End If
		Select Case baseincrement
			Case 4
				BASEset.Text = "hex"
				' Binary text is read as base 2 by octdec, then written as hex.
				If Display.Text <> "" Then
					Display.Text = octdec(Display.Text, 2)
					Display.Text = dechex(Display.Text, 16)
				End If
				Call clearcolor()
				Display.BackColor = System.Drawing.Color.PowderBlue
				BASEset.BackColor = System.Drawing.Color.PowderBlue
				bttn0.BackColor = System.Drawing.Color.PowderBlue
				bttn1.BackColor = System.Drawing.Color.PowderBlue
				bttn2.BackColor = System.Drawing.Color.PowderBlue
				bttn3.BackColor = System.Drawing.Color.PowderBlue
				bttn4.BackColor = System.Drawing.Color.PowderBlue
				bttn5.BackColor = System.Drawing.Color.PowderBlue
				bttn6.BackColor = System.Drawing.Color.PowderBlue
				bttn7.BackColor = System.Drawing.Color.PowderBlue
				bttn8.BackColor = System.Drawing.Color.PowderBlue
				bttn9.BackColor = System.Drawing.Color.PowderBlue
				trigfunction.BackColor = System.Drawing.Color.PowderBlue
				Conversion_Renamed.BackColor = System.Drawing.Color.PowderBlue
				constants_Renamed.BackColor = System.Drawing.Color.PowderBlue
				Interest.BackColor = System.Drawing.Color.PowderBlue
				mean.BackColor = System.Drawing.Color.PowderBlue
				regression.BackColor = System.Drawing.Color.PowderBlue
				trigfunction.Text = "A"
				Conversion_Renamed.Text = "B"
				constants_Renamed.Text = "C"
				Interest.Text = "D"
				mean.Text = "E"
				regression.Text = "F"
			Case 3
				BASEset.Text = "bin"
				' Octal text is read as base 8, then written as binary.
				If Display.Text <> "" Then
					Display.Text = octdec(Display.Text, 8)
					Display.Text = decoct(Display.Text, 2)
				End If
				Call clearcolor()
				Display.BackColor = System.Drawing.Color.Yellow
				BASEset.BackColor = System.Drawing.Color.Yellow
				bttn0.BackColor = System.Drawing.Color.Yellow
				bttn1.BackColor = System.Drawing.Color.Yellow
			Case 2
				' Time text is combined into seconds before being written in octal.
				If Display.Text <> "" Then
					combtime(Display.Text)
					Display.Text = sectime
				End If
				BASEset.Text = "oct"
				decimal_Renamed.Text = "."
				If Val(Display.Text) <> 0 Then
					Display.Text = decoct(Display.Text, 8)
				Else
				End If
				Call clearcolor()
				Display.BackColor = System.Drawing.Color.LightSalmon
				BASEset.BackColor = System.Drawing.Color.LightSalmon
				bttn0.BackColor = System.Drawing.Color.LightSalmon
				bttn1.BackColor = System.Drawing.Color.LightSalmon
				bttn2.BackColor = System.Drawing.Color.LightSalmon
				bttn3.BackColor = System.Drawing.Color.LightSalmon
				bttn4.BackColor = System.Drawing.Color.LightSalmon
				bttn5.BackColor = System.Drawing.Color.LightSalmon
				bttn6.BackColor = System.Drawing.Color.LightSalmon
				bttn7.BackColor = System.Drawing.Color.LightSalmon
			Case 1
				If Display.Text <> "" Then
					If IsNumeric(Display.Text) Then
						' Only whole decimals up to 1e10 become h:m:s time. Anything else stays in
						' dec with currency restored.
						If Val(Display.Text) = Int(Display.Text) And Val(Display.Text) <= 10000000000.0# Then
							Call uncombtime(Display.Text)
							Display.Text = hmstime
						Else
							baseincrement = 0
							If currencyrecord = 1 Then currencyrecord = 0 : Decimalplaces.Text = "1" : ChkCurrency_Click(nosender, noargs)
							Exit Sub
						End If
					Else
						baseincrement = 0
						If currencyrecord = 1 Then currencyrecord = 0 : Decimalplaces.Text = "1" : ChkCurrency_Click(nosender, noargs)
						Exit Sub
					End If
				End If
				Call clearcolor()
				BASEset.Text = "TIM"
				decimal_Renamed.Text = ":"
				Display.BackColor = System.Drawing.Color.Lime
				decimal_Renamed.BackColor = System.Drawing.Color.Lime
				BASEset.BackColor = System.Drawing.Color.Lime
			Case 0
				Call clearcolor()
				BASEset.Text = "dec"
				' callanswer5 is left by the last octdec call and is nonzero when the converted
				' text had a point.
				If Display.Text <> "" And callanswer5 = 0 And Label4.Text <> "Currency" Then
					Display.Text = hexdec(Display.Text, 16)
				End If
				If currencyrecord = 1 Then
					currencyrecord = 0
					Decimalplaces.Text = "1"
					ChkCurrency_Click(nosender, noargs)
				End If
		End Select
		equal.Focus()
	End Sub
	''' <summary>
	''' Restores the function key captions from their held values and sets every recolored control
	''' back to its default color.
	''' </summary>
	Sub clearcolor()
		trigfunction.Text = trigfunctionhold
		Conversion_Renamed.Text = conversionhold
		constants_Renamed.Text = constantshold
		Interest.Text = "Int."
		mean.Text = meanhold
		regression.Text = "Lreg"
		Display.BackColor = System.Drawing.Color.White
		BASEset.BackColor = System.Drawing.SystemColors.Control
		bttn0.BackColor = System.Drawing.SystemColors.Control
		bttn1.BackColor = System.Drawing.SystemColors.Control
		bttn2.BackColor = System.Drawing.SystemColors.Control
		bttn3.BackColor = System.Drawing.SystemColors.Control
		bttn4.BackColor = System.Drawing.SystemColors.Control
		bttn5.BackColor = System.Drawing.SystemColors.Control
		bttn6.BackColor = System.Drawing.SystemColors.Control
		bttn7.BackColor = System.Drawing.SystemColors.Control
		bttn8.BackColor = System.Drawing.SystemColors.Control
		bttn9.BackColor = System.Drawing.SystemColors.Control
		trigfunction.BackColor = System.Drawing.SystemColors.Control
		Conversion_Renamed.BackColor = System.Drawing.SystemColors.Control
		constants_Renamed.BackColor = System.Drawing.SystemColors.Control
		decimal_Renamed.BackColor = System.Drawing.SystemColors.Control
		Interest.BackColor = System.Drawing.SystemColors.Control
		mean.BackColor = System.Drawing.SystemColors.Control
		regression.BackColor = System.Drawing.SystemColors.Control
	End Sub
	''' <summary>
	''' Sums each digit times the base raised to its place power around the point. For example, "17"
	''' in base 8 gives 7 + 8 = 15, and "1.4" in base 8 gives 1 + 4/8 = 1.5.
	''' </summary>
	Function octdec(ByVal dsplytext, ByVal base) As Object
		dsplytext = Trim(dsplytext)
		striing = dsplytext
		length2 = Len(dsplytext)
		answer2 = 0
		Dim negative As Short
		negative = 0
		' A leading minus is stripped before the digit loops and put back at the end.
		If Microsoft.VisualBasic.Left(dsplytext, 1) = "-" Then
			dsplytext = Microsoft.VisualBasic.Right(dsplytext, length2 - 1)
			length2 = Len(dsplytext)
			negative = 1
			striing = dsplytext
		End If
		callanswer5 = 0
		' findpos reads striing and letter and returns the point's position in findposition, where
		' 0 means there is no point.
		letter = "."
		Call findpos()
		callanswer5 = findposition
		If callanswer5 <> 0 Then
			For i = callanswer5 - 1 To 1 Step -1
				answer2 = answer2 + Mid(dsplytext, i, 1) * base ^ (callanswer5 - 1 - i)
			Next i
			For i = callanswer5 + 1 To length2
				answer2 = answer2 + Mid(dsplytext, i, 1) * base ^ (callanswer5 - i)
			Next i
		Else
			For i = length2 To 1 Step -1
				answer2 = answer2 + Mid(dsplytext, i, 1) * base ^ (length2 - i)
			Next i
		End If
		If negative = 1 Then
			answer2 = Val("-" & Trim(Str(answer2)))
			negative = 0
		End If
		octdec = answer2
	End Function
	
	
#End Region 
End Class
