' Keeps the paper-tape list and its scrollbar in step, and handles the calculator's interest and
' power keys. scrolopen resets the scroll range after a line is added to tapelist.
' Scrolltape_Change redraws papertape from tapelist and splits lines wider than 28 characters into
' two rows. Both key handlers check the display with qualify and check100, write the operand to
' the tape with a label from constantlabels, and leave firstnumber, firstnumberc, runningtotal and
' operation for later keys.
Imports System.Math
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Scroll values are zero or negative: 0 shows the newest line, and the minimum is the count of
	''' rows beyond the 24 that fit. For example, rw = 30 with overlongs = 2 gives a range of -8 to
	''' 0.
	''' </summary>
	Sub scrolopen()
		If super <> 0 Then Exit Sub
		' The newest line is measured only when scrollused is 0. A line longer than 27 characters
		' adds one to overlongs because it will take two rows.
		If scrollused = 0 Then
			wiidth = Len(tapelist(rw - 1))
			If wiidth > 27 Then
				overlongs = overlongs + 1
			End If
		End If
		scrollused = 0
		Scrolltape.Minimum = 0 - (rw + overlongs - 24)
		Scrolltape.Maximum = 0
		Scrolltape.Value = Scrolltape.Maximum
		Err.Clear()
	End Sub
	''' <summary>
	''' Draws the window that ends at tapelist(rw - 1 + Scrolltape.Value), reading the position from
	''' the scrollbar itself. Any runtime error puts "error.1" in the display instead.
	''' </summary>
	Sub Scrolltape_Change(ByVal newScrollValue As Integer)
		On Error GoTo jgf
		Dim oldscroll, jj As Integer
		oldscroll = Scrolltape.Value
		Dim ok As Integer
		togle = 0
		ok = 0
		If rw + inck > 24 Then
			inck = 0
			cover = 27
			papertape.Items.Clear()
			' topp and jj are the first and last indices shown. With rw = 30 and the scrollbar at
			' 0 they are 6 and 29, which is 24 single-row lines.
			topp = rw - 1 - 23 + oldscroll
			jj = rw - 1 + oldscroll
			If topp < 0 Then
				topp = 0
			End If
			' Walks up from the bottom line. Each line wider than 28 characters is counted in
			' inck, and once jj + inck passes 23 it moves topp down one so the rows still fit. If
			' the walk passes topp, ok marks that the top line shows only its wrapped tail.
			For i = jj To topp Step -1
				wiidth = Len(tapelist(i))
				If wiidth > cover + 1 Then
					inck = inck + 1
					If jj + inck > 23 Then
						topp = topp + 1
					End If
				End If
				If i <= topp Then
					If i < topp Then
						ok = 1
						topp = topp - 1
					End If
					Exit For
				End If
			Next
78:
			' The overlongs terms cancel, so the range depends only on rw and the wrapped rows
			' found in this window.
			Scrolltape.Minimum = 0 - (rw + overlongs - (overlongs - inck) - 24)
			If topp = 0 Then
				togle = 1
			End If
			' A wrapped line shows its first 27 characters, then the rest right-aligned beneath
			' them with leading spaces.
			For i = topp To jj
				wiidth = Len(tapelist(i))
				If wiidth > cover + 1 Then
					If i = topp And ok = 1 Then
					Else
						papertape.Items.Add(Strings.Left(tapelist(i), cover))
					End If
					spacer = ""
					For j = 1 To cover - (wiidth - cover)
						spacer = spacer + " "
					Next
					papertape.Items.Add(spacer + Strings.Right(tapelist(i), wiidth - cover))
				Else
					papertape.Items.Add(tapelist(i))
				End If
			Next
			' At the top of the tape (togle = 1), spare rows are filled with the head of the
			' following line, and the scroll minimum is widened by one.
			If togle = 1 And jj - topp + inck < 23 Then
				papertape.Items.Add(Strings.Left(tapelist(jj + 1), cover))
			End If
		End If
		If togle = 1 And jj - topp + inck < 23 Then
			Scrolltape.Minimum = Scrolltape.Minimum - 1
			togle = 0
		End If
		On Error GoTo 0
		Exit Sub
jgf:
		Display.Text = "error.1"
	End Sub
	''' <summary>
	''' Acts only in decimal mode with openforinterest at 1. In hex mode the key enters the digit D
	''' instead.
	''' </summary>
	Private Sub Interest_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Interest.Click
		If eror = 0 Then
			If eror = 0 And BASEset.Text = "hex" Then
				inputsupport()
				Display.Text = Display.Text + "D"
				Exit Sub
			End If
			If BASEset.Text <> "dec" Then Exit Sub
			If eror <> 0 Then Exit Sub
			If openforinterest <> 1 Then
				equal.Focus()
				Exit Sub
			End If
			scrll = 0
			mean_Click(mean, New System.EventArgs())
			response = 0
			response = qualify(Display.Text)
			If response = 0 Then
				Display.Text = "Re-enter."
				operationexecute = 1
				decimalcount = 0
				equal.Focus()
				Exit Sub
			End If
			Call check100()
			If goeror = 2 Then
				operationexecute = 1
				decimalcount = 0
				equal.Focus()
				Exit Sub
			End If
			' With Decimalplaces showing " 2", the principal comes from firstnumberc; otherwise it
			' comes from firstnumber.
			If Decimalplaces.Text = " 2" Then
				principle = CDbl(firstnumberc)
				firstnumberc = 0
			Else
				principle = CDbl(firstnumber)
				firstnumberc = 0
			End If
			Decimalplaces.Text = "1"
			Call ChkCurrency_Click(nosender, noargs)
			If preprint = 0 Then
				If closepare = 0 Then
					If memread = 1 Then
						memred = "     (mem)"
					End If
					Call constantlabels(pii)
					If rw > 0 Then
						pplace = rw - 1
					Else
						pplace = 0
					End If
					' After a multi-term sum, a separator and the total are printed as the
					' principal. A single entry instead gets "principal" appended to its tape
					' line.
					If runtotal > 1 Then
						Call liste("------------")
						Call liste("= " & money(Str(principle)) & "  principal")
					Else
						tapelist(pplace) = tapelist(pplace) & "  principal" + memred
					End If
					memread = 0
					memred = ""
				End If
			End If
			runningtotal = 0
			runtotal = 0
			' The rate is read from firstnumberc after plus_Click runs. Its tape line prints only
			' if plus_Click leaves closepare at 0. Setting operation to "i" makes ythpower_Click
			' ignore the power key.
			closepare = 1
			supp = 1
			Call plus_Click(plus, New System.EventArgs())
			supp = 0
			rate_Renamed = CDbl(firstnumberc)
			operation = "i"
			If preprint = 0 Then
				If closepare = 0 Then
					If memread = 1 Then
						memred = "     (mem)"
					End If
					Call constantlabels(pii)
					If runningtotal = 0 Then
						liste("  " & Str(rate_Renamed) & "% interest rate" & memred)
					Else
						liste("  " & Str(rate_Renamed) & "% interest rate" & memred)
					End If
					pii = 0
					memread = 0
					memred = ""
				End If
			End If
		End If
		equal.Focus()
	End Sub
	''' <summary>
	''' Sets memred to the tape suffix for constant codes 1 to 20. Any other code leaves memred
	''' unchanged, so an earlier memory label remains.
	''' </summary>
	Sub constantlabels(ByVal pii As Object)
		If pii = 1 Then
			memred = " (pi)"
		End If
		If pii = 2 Then
			memred = "  (e)"
		End If
		If pii = 3 Then
			memred = "     (c)"
		End If
		If pii = 4 Then
			memred = "     (h)"
		End If
		If pii = 5 Then
			memred = "     (mole)"
		End If
		If pii = 6 Then
			memred = "        (G)"
		End If
		If pii = 7 Then
			memred = "    (k)"
		End If
		If pii = 8 Then
			memred = "            (R)"
		End If
		If pii = 9 Then
			memred = "        (R2)"
		End If
		If pii = 10 Then
			memred = "  (Cc)"
		End If
		If pii = 11 Then
			memred = "  (µ0)"
		End If
		If pii = 12 Then
			memred = "  (ec)"
		End If
		If pii = 13 Then
			memred = "  (Me)"
		End If
		If pii = 14 Then
			memred = " (amu)"
		End If
		If pii = 15 Then
			memred = "  (e0)"
		End If
		If pii = 16 Then
			memred = "  (g)"
		End If
		If pii = 17 Then
			memred = "  (Mp)"
		End If
		If pii = 18 Then
			memred = "  (Mn)"
		End If
		If pii = 19 Then
			memred = "    (F)"
		End If
		If pii = 20 Then
			memred = " (Ryd)"
		End If
	End Sub
	Private Sub ythpower_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ythpower.Click
		Dim integerpart, decimalpart, fraction As String
		Dim startint, endint As Short
		If eror = 0 Then
			If BASEset.Text <> "dec" Then Exit Sub
			If iLOCK <> 0 Or pLOCK <> 0 Then Exit Sub
			equation = ""
			Call fixdecimal()
			If operation = "i" Then Exit Sub
			If scrll <> 0 Then
				scrll = -1
				Call mean_Click(mean, New System.EventArgs())
			End If
			' If another operation's running total is pending, director resolves it and this key
			' only sets operation to "^".
			If directed = 0 And runningtotal = 1 Then
				director()
				operation = "^"
				directed = 0
				Exit Sub
			End If
			response = 0
			response = qualify(Display.Text)
			If response = 0 Then
				Display.Text = "Re-enter."
				operationexecute = 1
				decimalcount = 0
				Exit Sub
			End If
			Call check100()
			If goeror = 2 Then
				operationexecute = 1
				decimalcount = 0
				Exit Sub
			End If
			oppar = 0
			If preprint = 0 Then
				If closepare = 0 Then
					If memread = 1 Then
						memred = "     (m" & Str(memset) & ")"
					End If
					Call constantlabels(pii)
					If runningtotal = 0 Then
						liste("   " & money(Display.Text) & memred)
					Else
						liste("^ " & Display.Text & memred)
					End If
					memread = 0
					memred = ""
				End If
			End If
			closepare = 0
			preprint = 0
			pii = 0
			If runningtotal = 0 Then
				firstnumber = Display.Text
				' firstnumberc receives the operand only when its magnitude is at most 1E+100;
				' otherwise it is set to "0".
				If Abs(CDbl(Display.Text)) <= 1.0E+100 Then
					firstnumberc = Display.Text
				Else
					firstnumberc = "0"
				End If
			Else
				' A negative base with a non-integer exponent is handled only when the exponent's
				' fraction is exactly ".5".
				If CDbl(firstnumber) < 0 Or CDbl(firstnumberc) < 0 Then
					If Int(CDbl(Display.Text)) <> CDbl(Display.Text) Then
						If Label4.Text = "Currency" Then
							Call ChkCurrency_Click(nosender, noargs)
						End If
						startint = findpos2(Display.Text, ".")
						If startint = 0 Then
							Display.Text = Display.Text & ".0"
							startint = findpos2(Display.Text, ".")
						End If
						'UPGRADE_WARNING: Len has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
						endint = Len(Display.Text)
						' The exponent is split at its decimal point, which stays in decimalpart:
						' "2.5" gives "2" and ".5".
						integerpart = Strings.Left(Display.Text, startint - 1)
						decimalpart = Strings.Right(Display.Text, endint - startint + 1)
						' Computes base^integer part times the square root of the base's
						' magnitude, marks the result imaginary with "0i", and locks imaginary
						' mode. For example, base -4 with exponent 2.5 gives 16 * 2 = 32, shown as
						' "0i 32" because Str adds a leading space.
						If decimalpart = ".5" Then
							integerpart = CStr(CDbl(firstnumber) ^ CDbl(integerpart))
							decimalpart = CStr(Abs(CDbl(firstnumber)) ^ CDbl(decimalpart))
							decimalpart = Str(CDbl(integerpart) * CDbl(decimalpart))
							Call inputsupport()
							firstnumber = "0i" & decimalpart
							Display.Text = firstnumber
							iACTIVE = 1
							iLOCK = 1
						Else
							super = 0
							Call liste("Decimal part not '.5'.")
							Display.Text = "Error"
							eror = 1
							Exit Sub
						End If
					Else
						firstnumber = Str(CDbl(firstnumber) ^ CDbl(Display.Text))
						' The capped copy follows the result only while the result plus the
						' exponent stays within 1E+100. When the full result is 0, the display
						' shows the capped copy instead.
						If Abs(CDbl(firstnumber) + CDbl(Display.Text)) <= 1.0E+100 Then
							firstnumberc = Str(CDbl(firstnumberc) ^ CDbl(Display.Text))
						Else
							firstnumberc = "0"
						End If
						If CDbl(firstnumber) = 0 Then
							Display.Text = firstnumberc
						Else
							Display.Text = firstnumber
						End If
					End If
				Else
					firstnumber = Str(CDbl(firstnumber) ^ CDbl(Display.Text))
					If Abs(CDbl(firstnumber) + CDbl(Display.Text)) <= 1.0E+100 Then
						firstnumberc = Str(CDbl(firstnumberc) ^ CDbl(Display.Text))
					Else
						firstnumberc = "0"
					End If
					If CDbl(firstnumber) = 0 Then
						Display.Text = firstnumberc
					Else
						Display.Text = firstnumber
					End If
				End If
			End If
			' runtotal counts the combined terms; Interest_Click uses it to choose how to print
			' the principal.
			runningtotal = 1
			runtotal = runtotal + 1
			dcount = digitcount
			Call functionsupport()
			operation = "^"
			digitcount = 0
			If BASEset.Text = "dec" Then
				If iACTIVE = 0 And pACTIVE = 0 Then Call expbox()
			End If
		End If
		equal.Focus()
	End Sub
End Class
