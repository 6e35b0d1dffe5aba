' Handles the keys for memory subtraction, exponent entry and sign, constants and the K toggle,
' plus the label key, which prints to the tape list and runs an interval timer. The handlers share
' form fields. memory(memset) and memcolor describe the active memory slot. Display.Text and
' fulldisplay hold the entry, and digitcount, decimalcount and finished govern further input. Each
' handler does nothing while eror is nonzero, and all but one end by focusing the equal button.
' The constant key sets memread and memorylabel so the next label press prints that constant's
' label, and the label key's timer keeps NOW/THEN fields that transferNOWtoTHEN rolls forward
' between presses.
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	'					HANDLES ALL OPERATIONS IN MEMORY FUNCTION


	Private Sub submemory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles submemory.Click
		Dim dis1, PIN7, answ As String
		Dim displength, length As Integer

		If eror = 0 Then

			' Only slots whose memcolor is dec or Cur take a subtraction; any other slot kind is
			' left untouched.
			If memcolor(memset) = "dec" Or memcolor(memset) = "Cur" Then
			Else
				Exit Sub
			End If
			'	PROCESSES NUMBERS
			If Trim(Microsoft.VisualBasic.Left(Trim(memory(memset)), 1)) = "!" And IsNumeric(Trim(Display.Text)) Then
				memory(memset) = Display.Text & " " & memory(memset)
				Mem.Items.Clear()
				Mem.Items.Add(memory(memset))
				Exit Sub
				'	PROCESSES LABELS
			ElseIf Trim(Microsoft.VisualBasic.Left(memory(memset), 1)) = "@" Then
				Exit Sub
			End If
			'	ALL OTHER CHARACTERS GO THROUGH HERE
			displength = Len(memory(memset))
			length = Len(Display.Text)
			' dis1 snapshots the slot so a later comparison can tell whether the search below
			' removed anything.
			dis1 = memory(memset)
			If IsNumeric(memory(memset)) And memory(memset) <> "" Then
				PIN7 = "yes"
			Else
				PIN7 = "no"
			End If
			response = 0
			response = qualify(Display.Text)
			If response = 0 Then
				If PIN7 = "no" Then ' CHARACTERS
					If displength >= length Then
						' Removes each occurrence of the display text from a text slot, e.g. slot
						' "3 apples 5" with display "apples" matches at i = 3 and becomes "3 " & "
						' 5" = "3  5".
						For i = 1 To displength - length + 1
							If Display.Text = Mid(memory(memset), i, length) Then
								memory(memset) = Microsoft.VisualBasic.Left(memory(memset), i - 1) & Microsoft.VisualBasic.Right(memory(memset), displength - (i + length - 1))
								Display.Text = ""
								fulldisplay = ""
							End If
						Next i
					End If
					' Nothing matched, so the display text is prepended to the slot as a new word
					' instead.
					If dis1 = memory(memset) Then    'NON-NUMERIC
						If Display.Text <> "" Then
							memory(memset) = Trim(Display.Text) & " " & memory(memset)
						Else

						End If
						Display.Text = ""
						fulldisplay = ""
					End If
				Else
					' A numeric slot with a display that qualify accepts as 0 only gets the text
					' prepended; no arithmetic happens.
					If Trim(Display.Text) <> "" Then  ' PIN7 = "yes"
						memory(memset) = Trim(Display.Text) & " " & memory(memset)
						Display.Text = "" : fulldisplay = ""
					Else
						Display.Text = ""
						fulldisplay = ""
					End If
				End If
			Else
				' A numeric slot with a nonzero qualify result is truly subtracted: slot "10"
				' minus display "4" gives Str = " 6", which processnumber turns into stump, and a
				' Cur slot stores it through money with openmoney set.
				If PIN7 = "yes" Then
					check100()
					' check100 can set goeror to 2, which abandons the subtraction and leaves the
					' slot as it was.
					If goeror = 2 Then operationexecute = 1 : decimalcount = 0 : Exit Sub
					answ = Str(CDbl(memory(memset)) - CDbl(Display.Text))
					processnumber(answ)
					If memcolor(memset) = "Cur" Then openmoney = 1 : memory(memset) = CStr(money(stump)) Else memory(memset) = stump
				Else
					' A text slot with a nonzero qualify result is handed to disnummemstng, with
					' addorsub telling it to subtract.
					addorsub = "sub"
					disnummemstng(addorsub)
				End If
			End If
			' The Mem list shows only the active slot, so it is rebuilt after every change.
			Mem.Items.Clear()
			Mem.Items.Add(memory(memset))

		End If

		On Error GoTo 0
		equal.Focus()

	End Sub

	Private Sub exponent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles exponent.Click
		If eror = 0 Then
			If BASEset.Text <> "dec" Then
				Exit Sub
			End If
			If Label4.Text = "Currency" Then ChkCurrency_Click(nosender, noargs) : firstnumber = firstnumberc ' SUSPEND CURRENCY
			If Len(Display.Text) > 0 And Display.Text <> "." Then
				If finished = 0 Then
					operationexecute = 0 : digitcount = 1 : callanswer = 0
					' callanswer is what findall reports for E in the entry. Without a lock an E
					' is added only when that is 0. With iLOCK or pLOCK set, up to one earlier E
					' is allowed and only after a digit, so the second part of a two-part entry
					' can take its own exponent.
					callanswer = findall(Display.Text, "E")
					If callanswer = 0 And iLOCK = 0 And pLOCK = 0 Then
						inputsupport() : Display.Text = Display.Text & "E"
						' The E counts as the decimal point when none was typed, and expdecimal
						' records that it was set this way.
						If decimalcount = 0 Then decimalcount = 1 : expdecimal = 1
						digitcount = 1
					End If
					If callanswer <= 1 And (iLOCK = 1 Or pLOCK = 1) Then
						If IsNumeric(Microsoft.VisualBasic.Right(Display.Text, 1)) Then
							inputsupport() : Display.Text = Display.Text & "E"
							If decimalcount = 0 Then decimalcount = 1 : expdecimal = 1
							digitcount = 1
						End If
					End If
				End If
			End If
		End If

		equal.Focus()

	End Sub
	Private Sub konstant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles konstant.Click
		If eror <> 0 Then Exit Sub
		' Toggles the key between K - and K +, with konstanttrap set to 1 or 0 to match.
		If konstant.Text = "K -" Then
			konstant.Text = "K +"
			konstanttrap = 1
		Else
			konstant.Text = "K -"
			konstanttrap = 0
			' Turning K off clears the calculator once when closekonstant was set, then resets the
			' flag so later toggles do not clear.
			If closekonstant = 1 Then
				clear_Click(clear, New System.EventArgs())
				closekonstant = 0
			End If
		End If
		If konstant.Text = "K +" Then

			' ENABLE =  TRAP
		End If

		equal.Focus()
	End Sub
	Private Sub labelcmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles labelcmd.Click
		Dim imag, real As String
		Dim tast, pi As Short
		If eror = 0 Then
			If Microsoft.VisualBasic.Left(Display.Text, 1) = ":" Then
			Else
				Dim dis13, dis14 As Short
				' An i after a numeric prefix marks a real-i-imag entry, e.g. "3i4" gives dis13 =
				' 2, real "3", imag = Right(text, 3 - 2) = "4", and prints "3 +  i * (4)"; a
				' non-numeric imag falls through to the ordinary path.
				dis13 = findpos2(Display.Text, "i")
				If dis13 <> 0 Then
					If IsNumeric(Microsoft.VisualBasic.Left(Display.Text, (dis13 - 1))) Then
					Else
						dis13 = 0
					End If
				End If
				If dis13 <> 0 Then
					pi = CShort(Len(Display.Text))
					real = Microsoft.VisualBasic.Left(Display.Text, (dis13 - 1)) : imag = Microsoft.VisualBasic.Right(Display.Text, (pi - dis13))
					If IsNumeric(real) And IsNumeric(imag) Then
						liste(real & " +  " & "i * " & "(" & imag & ")")
						Exit Sub
					End If
				Else
					dis14 = findpos2(Display.Text, "\")
					If dis14 <> 0 Then
						liste((Display.Text) & "°  polar") : Exit Sub
					End If
				End If
			End If

			' While a regression is the current operation, the label key acts as its entry key.
			If operation = "reg" Then changeenter = 1 : regression2() : Exit Sub
			If operation = "Mreg" Then changeenter = 1 : regressionMultiple() : Exit Sub
			pii = 0
			If fulldisplay <> "" Then
				Display.Text = fulldisplay
				fulldisplay = ""

			End If
			' A suffix such as " (hex) " makes the text non-numeric, so numbers in other bases
			' take the plain text path below.
			If IsNumeric(Display.Text) And BASEset.Text <> "hex" Then
				If BASEset.Text <> "dec" Then
					Display.Text = Display.Text & " (" & Trim(BASEset.Text) & ") "
				End If
			End If
			If BASEset.Text = "hex" Then
				Display.Text = Display.Text & " (" & Trim(BASEset.Text) & ") "
			End If
			If IsNumeric(Display.Text) Then
				' memread is set by the constant key, so the first label press after a constant
				' prints it with its memory label and clears the flag; otherwise the number goes
				' through money.
				If memread = 1 And memorylabel(memset) <> "" Then
					liste(Display.Text & memorylabel(memset))
					memread = 0
				Else
					liste((money(Display.Text)))
				End If

			Else
				' Without the time stamp option text is printed and cleared; with it, the text
				' names a timer client.
				If TimeStampPostLabel.Checked = False Then
					liste((Display.Text))
					Display.Text = ""
				Else
					If Display.Text <> "" Then
						liste((Display.Text))
					Else

					End If
					' cj is a shared field left by the search below at the found slot, or at
					' timercheck + 1 when none was free, so timercheck doubles until it exceeds
					' cj, e.g. cj 4 with timercheck 4 grows both arrays to 8.
					If cj >= timercheck Then
						Do While timercheck <= cj
							timercheck = timercheck * 2
						Loop
						ReDim Preserve NAMEclient(timercheck), TIMEclient(timercheck)
					End If
					' Finds the slot already holding this name or claims the first empty one, with
					' an empty display booked as INTERVAL; clientNOW keeps the slot number as
					' text.
					For cj = 1 To timercheck
						If closing2 = 0 Then
							If Display.Text = "" Then
								If ("INTERVAL" = NAMEclient(cj)) Then clientNOW = CStr(cj) : Exit For
								If NAMEclient(cj) = "" Then NAMEclient(cj) = "INTERVAL" : clientNOW = CStr(cj) : Exit For
							Else
								If Display.Text = NAMEclient(cj) Then clientNOW = CStr(cj) : Display.Text = "" : Exit For
								If NAMEclient(cj) = "" Then NAMEclient(cj) = (Display.Text) : clientNOW = CStr(cj) : Display.Text = "" : Exit For
							End If
						End If
					Next cj
					' meridianNOW takes the last two characters of the long time, and tNOW the
					' rest, which combtime turns into sectime.
					timeNOW = Trim(FormatDateTime(Now, DateFormat.LongTime))
					dayNOW = Trim(CStr(DatePart(DateInterval.Day, Now)))
					hourNOW = Trim(CStr(DatePart(DateInterval.Hour, Now)))
					tast = CShort(Len(timeNOW))
					meridianNOW = Microsoft.VisualBasic.Right(timeNOW, 2)
					tNOW = Trim(Microsoft.VisualBasic.Left(timeNOW, (tast - 2)))
					combtime(tNOW) : tNOWsec = sectime
					' The 43200 second (12 hour) shifts place a 12-hour reading on a 24-hour
					' count: at hour 0 it is pulled back 43200, at hours 13 to 23 pushed forward
					' 43200, and hour 12 stays as read.
					If CDbl(hourNOW) = 0 Then tNOWsec = Str(Val(tNOWsec) - 43200)
					If CDbl(hourNOW) > 12 Then tNOWsec = Str(Val(tNOWsec) + 43200)
					' The first stamped press only starts the timer; later presses print the time
					' since the previous press.
					If timeTHEN = "" Then
						liste(timeNOW & "   (Timer start.)") : liste("") : transferNOWtoTHEN()
					Else
						' A day change counts the rest of the earlier day plus this day's seconds,
						' e.g. then 86000 and now 300 give 400 + 300 = 700.
						If Val(dayNOW) <> Val(dayTHEN) Then
							tTHENsec = Str(86400 - Val(tTHENsec))
							Ellapsed = Str(Val(tTHENsec) + Val(tNOWsec))
						Else
							Ellapsed = Str(Val(tNOWsec) - Val(tTHENsec))
						End If
						' Elapsed time is charged to the client named at the previous press: its
						' h:m:s total goes to seconds through combtime, is increased and added to
						' TIMEall, then goes back through uncombtime.
						If clientTHEN <> "" Then
							combtime(TIMEclient(CInt(clientTHEN)))
							TIMEclient(CInt(clientTHEN)) = sectime
							TIMEclient(CInt(clientTHEN)) = Str(Val(TIMEclient(CInt(clientTHEN))) + Val(Ellapsed))
							TIMEall = Str(Val(TIMEall) + Val(Ellapsed))
							uncombtime(TIMEclient(CInt(clientTHEN)))
							TIMEclient(CInt(clientTHEN)) = hmstime
						End If
						uncombtime(Ellapsed)
						Ellapsed = hmstime
						liste(timeNOW & "   (" & Ellapsed & ")") : liste("")
						transferNOWtoTHEN()
					End If
				End If
			End If
			' These resets end the current calculation, so the next key starts fresh input.
			finished = 1
			opec = 0 : runningtotal = 0 : digitcount = 0 : runtotal = 0
			ebox.Visible = "false"
		End If

		equal.Focus()

	End Sub


	''' <summary>
	''' Moves each NOW timer field into its THEN counterpart and blanks the NOW one, so the next
	''' stamped label press measures from this one and charges clientTHEN.
	''' </summary>
	Public Sub transferNOWtoTHEN()
		timeTHEN = timeNOW : timeNOW = ""
		dayTHEN = dayNOW : dayNOW = ""
		hourTHEN = hourNOW : hourNOW = ""
		tTHEN = tNOW : tNOW = ""
		tTHENsec = tNOWsec : tNOWsec = ""
		meridianTHEN = meridianNOW : meridianNOW = ""
		clientTHEN = clientNOW : clientNOW = ""
	End Sub
	Private Sub negexp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles negexp.Click
		Dim apples, number1 As String
		Dim dis3 As Short
		Dim digits, dis4 As Integer
		If eror <> 0 Then Exit Sub
		striing = Trim(Display.Text)
		digits = Len(striing)
		' Toggles the sign after the first E: "2E5" becomes "2E-5" and back, while an explicit "+"
		' is left unchanged.
		If iLOCK = 0 And pLOCK = 0 Then
			For i = 1 To digits
				If Mid(striing, i, 1) = "E" Then
					dis3 = i : apples = Microsoft.VisualBasic.Left(striing, i) : number1 = Microsoft.VisualBasic.Right(striing, digits - i) : dis4 = Len(number1)
					If Microsoft.VisualBasic.Left(number1, 1) <> "-" And Microsoft.VisualBasic.Left(number1, 1) <> "+" Then Display.Text = apples & "-" & number1
					If Microsoft.VisualBasic.Left(number1, 1) = "-" Then Display.Text = apples & Microsoft.VisualBasic.Right(number1, dis4 - 1)
					Exit For
				End If
			Next i
		Else
			' With iLOCK or pLOCK set, the toggle applies to the first E after an i or \, e.g.
			' "1E2i3E4" becomes "1E2i3E-4", leaving the first part's exponent alone.
			For j = 1 To digits
				If Mid(striing, j, 1) = "i" Or Mid(striing, j, 1) = "\" Then
					For i = j + 1 To digits
						If Mid(striing, i, 1) = "E" Then
							dis3 = i : apples = Microsoft.VisualBasic.Left(striing, i) : number1 = Microsoft.VisualBasic.Right(striing, digits - i) : dis4 = Len(number1)
							If Microsoft.VisualBasic.Left(number1, 1) <> "-" And Microsoft.VisualBasic.Left(number1, 1) <> "+" Then Display.Text = apples & "-" & number1
							If Microsoft.VisualBasic.Left(number1, 1) = "-" Then Display.Text = apples & Microsoft.VisualBasic.Right(number1, dis4 - 1)
							Exit For
						End If
					Next i
				End If
			Next j
		End If
		equal.Focus()
	End Sub
	Private Sub constants_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles constants_Renamed.Click
		Dim number As String
		Dim vii As Short
		If eror = 0 Then
			' In hex base the key enters the digit C instead of a constant.
			If eror = 0 And BASEset.Text = "hex" Then
				inputsupport()
				Display.Text = Display.Text & "C"
				Exit Sub
			End If
			If BASEset.Text <> "dec" Then Exit Sub
			If eror <> 0 Then Exit Sub
			' SUSPEND CURRENCY: a sum already begun goes on in Real, which keeps its own first number.
			If Label4.Text = "Currency" Then ChkCurrency_Click(nosender, noargs) : firstnumber = firstnumberc
			fixdecimal()
			' A constant loads only before any digit is typed, so a partly typed number is not
			' replaced; pii indexes it for constantlabels.
			If digitcount = 0 Then
				inputsupport()
				Select Case constants_Renamed.Text
					Case "faraday"
						Display.Text = "96485.339924" : pii = 19 : constantunits = "Faraday C."
					Case "rydberg"
						Display.Text = "10973731.56852773" : pii = 20 : constantunits = "Rydberg C."
					Case "Coulomb"
						Display.Text = "8.9875517873682E9" : pii = 10 : constantunits = "Coulomb C."
					Case "mu0"
						Display.Text = "1.2566370614359E-6" : pii = 11 : constantunits = "N/(A^2)"
					Case "electron"
						Display.Text = "1.602176487E-19" : pii = 12 : constantunits = "e- charge"
					Case "masselec"
						Display.Text = "9.1093821545E-31" : pii = 13 : constantunits = "Mass e-"
					Case "amu"
						Display.Text = "1.66053878283E-27" : pii = 14 : constantunits = "amu"
					Case "permit"
						Display.Text = "8.8541878176204E-12" : pii = 15 : constantunits = "Permitiv"
					Case "earthgrav"
						Display.Text = "9.80665" : pii = 16 : constantunits = "Earth Grav Accel."
					Case "proton"
						Display.Text = "1.672621637E-27" : pii = 17 : constantunits = "Mass prot."
					Case "neutron"
						Display.Text = "1.674927211E-27" : pii = 18 : constantunits = "Mass neut."
					Case "pi"
						Display.Text = "3.1415926535897931" : pii = 1 : constantunits = "pi"
					Case "e"
						Display.Text = "2.718281828459045" : pii = 2 : constantunits = "nat. log."
					Case "c"
						Display.Text = "299792458" : pii = 3 : constantunits = "Light Speed"
					Case "h"
						Display.Text = "6.62606896E-34" : pii = 4 : constantunits = "Planck's C."
					Case "mol"
						Display.Text = "6.02214179E23" : pii = 5 : constantunits = "Avogadro's #"
					Case "G"
						Display.Text = "6.67428E-11" : pii = 6 : constantunits = "Grav. Const."
					Case "k"
						Display.Text = "1.380650424E-23" : pii = 7 : constantunits = "Boltzman's Const."
					Case "R"
						Display.Text = "8.31447215" : pii = 8 : constantunits = "Gas C.(J)"
					Case "R2"
						Display.Text = "0.082058" : pii = 9 : constantunits = "Gas C.(l*atm)"
				End Select

				' "rand" and "randL" match no case above, so they are kept out of memory; memread
				' makes the next label press print the constant's label.
				If memory(memset) = "" And constants_Renamed.Text <> "rand" And constants_Renamed.Text <> "randL" Then
					memory(memset) = Trim(Display.Text) & " " & constantunits
					constantlabels(pii)
					memorylabel(memset) = memred : memred = ""
					memread = 1
				End If
				' The Mem list is refreshed whether or not the slot changed.
				Mem.Items.Clear()
				Mem.Items.Add(" " & memory(memset))
			End If

			If constants_Renamed.Text = "rand" Then
				Randomize()
				' Rnd is rounded to the number of places in Decimalplaces; beyond 12 places the
				' value is printed on its own line.
				Display.Text = CStr(Math.Round(Rnd(), CInt(Decimalplaces.Text)))
				If CDbl(Decimalplaces.Text) <= 12 Then
					liste("random #  " & Display.Text)
				Else
					liste("random #  ")
					liste("  " & Display.Text)
				End If
			End If

			If constants_Renamed.Text = "randL" Then
				Randomize()
				' One letter per decimal place: Rnd in [0, 1), scaled by 25 from 65, keeps codes
				' in A to Z, e.g. 0.5 gives 77.5, which CInt rounds to 78, "N".
				For vii = 1 To CShort(Val(Decimalplaces.Text))
					number = number & Chr(CInt(65 + Math.Round(Rnd(), CInt(Decimalplaces.Text)) * 25))
				Next vii

				If CDbl(Decimalplaces.Text) >= 8 Then
					liste("Random Letters-")
					liste("   " & number)
				Else
					liste("Random Letters- " & number)
				End If
				number = "" : Display.Text = ""
			End If

			' The exponent box is shown only for plain decimal input, not while iACTIVE or pACTIVE
			' is set.
			If BASEset.Text = "dec" AndAlso (iACTIVE = 0 And pACTIVE = 0) Then
				expbox()
			End If

			equal.Focus()
		End If

	End Sub
End Class
