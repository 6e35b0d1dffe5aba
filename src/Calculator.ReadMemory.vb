' Formats the display in scientific notation, adds the display value to or subtracts it from a
' number inside a memory slot, and reads a memory slot or archive entry back onto the display. The
' routines share form-level state: memory and memcolor indexed by memset, the string-search fields
' striing, letter, findletter and findposition, and the width counter wiidth, which pointassign
' expects scientificnotation to have set. Memory reads pick a path by the stored text's leading
' character, its embedded markers ("i", "\") and the slot's base tag. Errors set eror, which stops
' later memory reads and archive calls until it is cleared.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	Private Sub scientificnotation(ByVal displaytext As Object)
		If displaytext = "" Then Exit Sub
		If Math.Abs(CDbl(displaytext)) > 999999 Then
			' wiidth must hold the display length before pointassign runs, because pointassign
			' slices Display.Text with it rather than with the parameter.
			wiidth = Len(displaytext)
			Dim expdigs As String
			expdigs = 0
			striing = displaytext
			letter = "E"
			findlett()
			Dim epoint As Integer
			epoint = findletter
			' A findletter of 1 for "E" ends the routine and leaves the text as it is.
			If epoint = 1 Then Exit Sub
			letter = "."
			Dim dpoint As Integer
			dpoint = 0
			findlett()
			dpoint = findletter
			' A findletter of 0 for "." sends the whole text to pointassign; 1 converts only when
			' equalsign is set, and equalsign is then reset.
			Select Case dpoint
				Case 0
					pointassign(dpoint)
				Case 1
					If equalsign = 1 Then
						pointassign(dpoint)
						equalsign = 0
					End If
			End Select
		End If
	End Sub
	''' <summary>
	''' With no point, wid stays the full width. With one, the point is removed and wid becomes the
	''' number of characters before it. The exponent is wid minus the sign-and-first-digit count,
	''' e.g. "1234567" gives "1.234567E6", and "-1234567.5" gives "-1.2345675E6", taking
	''' findposition as the point's position.
	''' </summary>
	Private Sub pointassign(ByVal pointanswer As Object)
		Dim dlf As Integer, dct As String
		Dim prefix, odecpart As String
		Dim wid As Integer
		wid = wiidth
		If VB.Left(Display.Text, 1) = " " Then
			' A leading space is dropped first, so all widths after this point count from the
			' first real character.
			Display.Text = VB.Right(Display.Text, wiidth - 1)
			wiidth = wiidth - 1
			wid = wid - 1
		End If
		If pointanswer = 1 Then
			callanswer2 = 0
			striing = Display.Text
			letter = "."
			findpos()
			wid = findposition
			Display.Text = VB.Left(Display.Text, wid - 1) & VB.Right(Display.Text, wiidth - wid)
			wiidth = wiidth - 1
			wid = wid - 1
		End If
		If VB.Left(Display.Text, 1) = "-" Or VB.Left(Display.Text, 1) = "+" Then
			dlf = 2
		Else
			dlf = 1
		End If
		Dim csafs As String
		Dim cfgfgfg As Integer
		' Str puts a leading space before non-negative numbers; the branch below strips it so the
		' exponent joins "E" directly.
		csafs = Str(wid - dlf)
		If VB.Left(csafs, 1) = " " Then
			cfgfgfg = Len(csafs)
			dct = VB.Right(csafs, cfgfgfg - 1)
		Else
			dct = csafs
		End If
		prefix = VB.Left(Display.Text, dlf)
		odecpart = VB.Right(Display.Text, wiidth - dlf)
		Display.Text = prefix & "." & odecpart & "E" & dct
	End Sub
	Private Sub MakeRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeRegistration.Click
		Dim RegCode As String
		makecode1.ShowDialog()
		' A Tag of 1 on the dialog's text box makes the handler return without output; the Tag is
		' reset so the next click starts clean.
		If makecode1.TextBox1.Tag = 1 Then
			makecode1.TextBox1.Tag = 0
			Exit Sub
		End If
		CustName = makecode1.TextBox1.Text
		makecode1.TextBox1.Text = ""
		liste("=|=|=|=|=|=|=|=|=|=|=|=|")
		liste(CustName)
		RegCode = encryptreg(CustName)
		liste(RegCode)
		liste("=|=|=|=|=|=|=|=|=|=|=|=|")
		liste(" ")
	End Sub
	''' <summary>
	''' The number is found in a normalized copy (parentheses become a leading minus, commas and
	''' two-character currency codes removed), and that copy is what gets written back. E.g. slot
	''' "Total 12.5 kg", display "2.5", "add" gives "Total " &amp; stump &amp; " kg", where
	''' processnumber builds stump from "15".
	''' </summary>
	Private Sub disnummemstng(ByVal addorsub As Object)
		Dim dbld As Integer, z As Short
		Dim rst As String
		Dim aza, asa, azc, bdf, lbc As Integer
		Dim tp, fg As String
		Dim ldfss As String
		Dim cdv As Double
		Dim lent, lfbd As Integer
		lent = Len(memory(memset))
		aza = Len(Display.Text)
		dbld = 0
		bdf = 0
		asa = 0
		lbc = 0
		tp = memory(memset)
		tp = replacechar(tp, "(", "-")
		tp = replacechar(tp, ")", "")
		tp = replacechar(tp, ",", "")
		lent = Len(tp)
		z = Len(currencies)
		' currencies is read as two-character codes; every occurrence of each code is cut out of
		' tp.
		For i = 1 To z - 1 Step 2
			fg = Mid(currencies, i, 2)
			For j = 1 To lent - 1
				If fg = Mid(tp, j, 2) Then
					tp = VB.Left(tp, j - 1) & VB.Right(tp, lent - 1 - j)
					lent = lent - 2
				End If
			Next j
		Next i
		lent = Len(tp)
		' dbld is 0 before the first digit, 1 inside the number and 2 after it. The state-1 test
		' runs before the state-0 test, so the first digit is not checked twice. A second "." or
		' any other character ends the number, and azc marks its last character.
		For i = 1 To lent
			If dbld = 1 Then
				If (IsNumeric(Mid(tp, i, 1))) Or Mid(tp, i, 1) = "." Or Mid(tp, i, 1) = "E" Or Mid(tp, i, 1) = "+" Or Mid(tp, i, 1) = "-" Then
					If Mid(tp, i, 1) = "." Then
						If asa = 0 Then
							asa = 1
						Else
							azc = i - 1
							dbld = 2
						End If
					End If
				Else
					azc = i - 1
					dbld = 2
					Exit For
				End If
			End If
			If dbld = 0 Then
				If IsNumeric(Mid(tp, i, 1)) Then
					bdf = i
					dbld = 1
				End If
			End If
		Next i
		' With no digit in the slot, the display value is appended for "add" or prepended for
		' "sub", not summed.
		If dbld = 0 Then
			If addorsub = "add" Then
				If memcolor(memset) = "Cur" Then
					openmoney = 1
					memory(memset) = memory(memset) & " " & money(Trim(Display.Text))
				Else
					memory(memset) = memory(memset) & " " & Trim(Display.Text)
				End If
			End If
			If addorsub = "sub" Then
				If memcolor(memset) = "Cur" Then
					openmoney = 1
					memory(memset) = money(Trim(Display.Text)) & " " & memory(memset)
				Else
					memory(memset) = Trim(Display.Text) & " " & memory(memset)
				End If
			End If
		Else
			If dbld = 1 Then
				azc = lent
				dbld = 2
			End If
			' A trailing "E" or sign is left out so Val does not see an unfinished exponent.
			If Mid(tp, azc, 1) = "E" Or Mid(tp, azc, 1) = "+" Or Mid(tp, azc, 1) = "-" Then
				azc = azc - 1
			End If
			lfbd = 0
			' The start moves back over one "." or sign. A "." is skipped when the number already
			' holds a point, so "1.2.3" does not become ".2". A sign before a leading point is
			' taken in as well.
			If bdf > 1 Then
				If Mid(tp, bdf - 1, 1) = "." Or Mid(tp, bdf - 1, 1) = "+" Or Mid(tp, bdf - 1, 1) = "-" Then
					If asa = 1 And Mid(tp, bdf - 1, 1) = "." Then
						bdf = bdf + 1
						asa = 0
					End If
					bdf = bdf - 1
					lfbd = 1
				End If
			End If
			If bdf > 1 And lfbd = 1 Then
				If Mid(tp, bdf - 1, 1) = "+" Or Mid(tp, bdf - 1, 1) = "-" Then
					bdf = bdf - 1
					lfbd = 0
				End If
			End If

			If dbld = 2 Then
				If addorsub = "sub" Then
					' For "sub", the display is taken from the stored number, not the other way
					' round.
					cdv = Val(Mid(tp, bdf, azc - bdf + 1)) - CDbl(Display.Text)
				End If
				If addorsub = "add" Then
					cdv = Val(Mid(tp, bdf, azc - bdf + 1)) + CDbl(Display.Text)
				End If
				ldfss = Trim(Str(cdv))
				If memcolor(memset) = "Cur" Then
					openmoney = 1
					memory(memset) = VB.Left(tp, bdf - 1) & money(ldfss) & VB.Right(tp, lent - azc)
				Else
					processnumber(ldfss)
					memory(memset) = VB.Left(tp, bdf - 1) & stump & VB.Right(tp, lent - azc)
				End If
			End If
		End If
	End Sub
	Private Sub readmemory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles readmemory.Click
		If eror <> 0 Then Exit Sub
		' Any runtime error in this handler shows "Error" and sets eror, which blocks further
		' reads until it is cleared.
		On Error GoTo errorct
		Dim lent, z As Integer
		Dim btr As String
		btr = Trim(memory(memset))
		' Entries starting with ":" or "!" are shown verbatim, and remembermemory records which
		' slot they came from.
		If VB.Left(btr, 1) = ":" Or VB.Left(btr, 1) = "!" Then
			inputsupport()
			Display.Text = btr
			fulldisplay = btr
			lockout2 = 0
			remembermemory = memset
			On Error GoTo 0
			Exit Sub
		End If
		Dim ps As Short
		Dim xer, bfz, xcb As Integer
		Dim rtg As String
		ps = stringsearch(btr, "i")
		If ps <> 0 Then
			If ps > 1 Then
				' An "i" after a space counts as text, not a complex value, so reading goes on as
				' a plain number.
				If Mid(btr, ps - 1, 1) = " " Then GoTo 111
			End If
			stripcomplex(btr)
			iACTIVE = 1
			iLOCK = 1
			Exit Sub
		End If
111:
		Dim sdgfdsg As Short
		If stringsearch(btr, "\") <> 0 Then
			' Only the text before "°" is shown; pACTIVE and pLOCK put the calculator into its "\"
			' entry state.
			sdgfdsg = findpos2(btr, "°")
			inputsupport()
			Display.Text = VB.Left(btr, sdgfdsg - 1)
			pACTIVE = 1
			pLOCK = 1
			Exit Sub
		End If
		If VB.Left(btr, 1) = "@" Then
			On Error GoTo 0
			operationexecute = 0
			digitcount = 0
			inputsupport()
			Display.Text = btr
			fulldisplay = btr
			Exit Sub
		End If
		Dim kj As String
		Dim fvd As Integer
		kj = memcolor(memset)
		' baseincrement is set before BASEset_Click is called directly, and the value each tag
		' maps to differs from the one set after a decimal read below.
		Select Case kj
			Case "oct" : baseincrement = 1
			Case "bin" : baseincrement = 2
			Case "hex" : baseincrement = 3
			Case "TIM" : baseincrement = 0
			Case "dec" : baseincrement = 4
			Case "Cur" : baseincrement = 4
		End Select

		' Entries tagged with a non-decimal base or time are shown as stored, without number
		' extraction.
		If memcolor(memset) = "oct" Or memcolor(memset) = "bin" Or memcolor(memset) = "hex" Or memcolor(memset) = "TIM" Then
			Display.Text = ""
			BASEset_Click(nosender, noargs)
			Display.Text = btr
			digitcount = digitcount + 1
			memread = 1
			memred = ""
			Exit Sub
		End If
		If memcolor(memset) = "Cur" Then
			baseincrement = 4
			BASEset_Click(nosender, noargs)
			trimmer(btr)
			btr = PTitem
		End If
		inputsupport()
		Dim teqtq, sdf, lbd As String
		Dim bfa As Integer
		teqtq = ""
		lent = Len(btr)
		z = 0
		xer = 0
		For i = 1 To lent
			If z = 0 Then
				If IsNumeric(Mid(btr, i, 1)) Then
					xer = i
					z = 1
				End If
			End If
			If z = 1 Then
				' Unlike the memory add routine, "+" or "-" is kept only right after "E". The sign
				' check cannot look before the string, since this test only runs from the first
				' digit on.
				If IsNumeric(Mid(btr, i, 1)) Or Mid(btr, i, 1) = "." Or Mid(btr, i, 1) = "E" OrElse ((Mid(btr, i, 1) = "+" Or Mid(btr, i, 1) = "-") AndAlso Mid(btr, i - 1, 1) = "E") Then
					If Mid(btr, i, 1) = "." Then
						If bfz = 0 Then
							bfz = 1
						Else
							bfa = i - 1
							z = 2
						End If
					End If
				Else
					bfa = i - 1
					z = 2
				End If
			End If
		Next i
		' With no digit at all, the trimmed text is shown unchanged.
		If z = 0 Then
			Display.Text = Trim(btr)
			Exit Sub
		End If
		If z = 1 Then
			bfa = lent
			z = 2
		End If
		If Mid(btr, bfa, 1) = "E" Or Mid(btr, bfa, 1) = "+" Or Mid(btr, bfa, 1) = "-" Then
			bfa = bfa - 1
		End If
		xcb = 0
		If xer > 1 Then
			If Mid(btr, xer - 1, 1) = "." Or Mid(btr, xer - 1, 1) = "+" Or Mid(btr, xer - 1, 1) = "-" Then
				If bfz = 1 And Mid(btr, xer - 1, 1) = "." Then
					xer = xer + 1
					bfz = 0
				End If
				xer = xer - 1
				xcb = 1
			End If
		End If
		If xer > 1 And xcb = 1 Then
			If Mid(btr, xer - 1, 1) = "+" Or Mid(btr, xer - 1, 1) = "-" Then
				xer = xer - 1
				xcb = 0
			End If
		End If
		teqtq = ""
		If z = 2 Then
			teqtq = Mid(btr, xer, bfa - xer + 1)
		End If
		digitcount = digitcount + 1
		memread = 1
		memred = ""

		If teqtq <> "" Then
			' CDbl followed by Str rewrites the extracted text in standard form, e.g. "007.50"
			' becomes "7.5".
			teqtq = Trim(Str(CDbl(teqtq)))
			lbd = BASEset.Text
			Select Case lbd
				Case "Cur" : Display.Text = teqtq : baseincrement = 0
				Case "dec"
					If iACTIVE = 0 And pACTIVE = 0 Then
						Display.Text = teqtq
					Else
						' While a complex or "\" entry is active, the value is appended only when
						' the display ends in "i" or "\". Otherwise it replaces the display.
						If VB.Right(Display.Text, 1) = "i" Or VB.Right(Trim(Display.Text), 1) = "\" Then
							Display.Text = Display.Text & teqtq
						Else
							Display.Text = teqtq
						End If
					End If
					If IsNumeric(Display.Text) Then
						If iACTIVE = 0 And pACTIVE = 0 Then
							expbox()
						End If
					End If
					baseincrement = 0
			End Select
			Select Case lbd
				' The non-decimal conversions use Int of the value, so any fraction is dropped
				' before conversion.
				Case "oct" : Display.Text = decoct(Int(teqtq), 8) : baseincrement = 2
				Case "bin" : Display.Text = decoct(Int(teqtq), 2) : baseincrement = 3
				Case "hex" : Display.Text = dechex(Int(teqtq), 16) : baseincrement = 4
				Case "TIM" : uncombtime(teqtq) : Display.Text = hmstime : baseincrement = 1
			End Select
		End If
		equal.Focus()
		On Error GoTo 0
		Exit Sub
errorct:
		Display.Text = "Error"
		ebox.Visible = "false"
		eror = 1
	End Sub
	Private Function processnumber2(ByVal number As Object)
		dpforrunner(number)
		processnumber2 = runnervalue
	End Function
	Function processnumber1(ByVal number As Object) As Object
		If number = "" Then number = "0"
		' Values from 1,000,000 up to but not including 1E15, and nonzero values below 0.01 in
		' magnitude, go through formator. Zero and values such as 0.5 or 2500 stay as they are
		' before dpforrunner.
		If (Math.Abs(CDbl(number)) >= 1000000 And Math.Abs(CDbl(number)) < 1000000000000000#) Or (Math.Abs(CDbl(number)) > 0 And Math.Abs(CDbl(number)) < 0.01) Then
			formator(number)
			processnumber1 = savver
		Else
			processnumber1 = CStr(number)
		End If
		dpforrunner(processnumber1)
		processnumber1 = runnervalue
	End Function
	Private Sub processnumber(ByVal number As Object)
		If number = "" Then number = "0"
		If (Math.Abs(CDbl(number)) >= 1000000 And Math.Abs(CDbl(number)) < 1000000000000000#) Or (Math.Abs(CDbl(number)) > 0 And Math.Abs(CDbl(number)) < 0.01) Then
			formator(number)
			stump = savver
		Else
			stump = number
		End If
		dpforrunner(stump)
		stump = runnervalue
	End Sub
	Private Sub CallArchive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CallArchive.Click
		If eror <> 0 Then Exit Sub
		Dim m, f, g As String
		m = ""
		Archiveview1.ListBox1.Items.Clear()
		On Error GoTo aaq
		FileOpen(1, spath & "PTarchive.txt", OpenMode.Input, OpenAccess.Default, OpenShare.Default)
		On Error GoTo 0
		Do While Not EOF(1)
			' Input reads comma-separated fields, so a line holding commas becomes several list
			' items. Semicolons are turned back into commas only for display.
			Input(1, m)
			If findpos2(m, ";") <> 0 Then
				m = replacechar(m, ";", ",")
			End If
			Archiveview1.ListBox1.Items.Add(m)
		Loop
		Archiveview1.ShowDialog()
		' The file stays open while the dialog is shown and is closed only after it returns.
		FileClose()
		If Archiveview1.ListBox1.Tag = "new file" Then
			Archiveview1.ListBox1.Tag = ""
			' Characters that are invalid or awkward in file names ("\", "/", ":", space) in the
			' timestamp are replaced by "-" before the archive is renamed.
			f = "archive " & FormatDateTime(Now, DateFormat.GeneralDate) & ".txt"
			Dim eqwc As Short
			eqwc = Len(f)
			For j = 1 To eqwc
				If Mid(f, j, 1) = "\" Or Mid(f, j, 1) = "/" Or Mid(f, j, 1) = ":" Or Mid(f, j, 1) = " " Then Mid(f, j, 1) = "-"
			Next j
			g = spath & "PTarchive.txt"
			On Error GoTo k
			Rename(g, spath & f)
			On Error GoTo 0
			liste("============")
			liste("Previous Archive File: ")
			liste(f)
			liste("============")
			liste(" ")
		End If
		m = Archiveview1.ListBox1.Text
		' An entry starting with ":" clears the calculator and is shown verbatim, as stored memory
		' entries starting with ":" are.
		If VB.Left(Trim(m), 1) = ":" Then
			clear_Click(nosender, noargs)
			Display.Text = m
			fulldisplay = m
			Exit Sub
		End If
		basesettext = BASEset.Text
		locncon(m)
		trimmer(m)
		Archiveview1.ListBox1.Text = ""
		' A lone "0" left after loading is cleared so new entry starts on an empty display.
		If Display.Text = "0" Then Display.Text = ""
		equal.Focus()
		Exit Sub
k:
		liste("Error. No new archive.")
		liste(" ")
		Exit Sub
aaq:
		Display.Text = "No archive."
	End Sub
	Private Sub focuss()
		equal.Focus()
	End Sub
End Class
