Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	
	Function findall(ByVal teststring As Object, ByVal ch As Object) As Object
		Dim cnt, Lcnt As Short
		Lcnt = VB.Len(teststring)
		For i = 1 To Lcnt
			If VB.Mid(teststring, i, 1) = ch Then
				cnt = cnt + 1
			End If
		Next 
		findall = cnt
	End Function
	
	''' <summary>
	''' Sets findletter to 1 if letter occurs anywhere in striing, else 0. It reads and writes
	''' fields, so striing and letter must be set before the call.
	''' </summary>
	Private Sub findlett()
		Dim k As Integer
		Dim slength As Integer
		slength = VB.Len(striing)
		findletter = 0
		answer = 0
		For k = 1 To slength
			If VB.Mid(striing, k, 1) = letter Then
				answer = 1
				Exit For
			End If
		Next 
		findletter = answer
	End Sub
	
	''' <summary>
	''' Returns the 1-based position of the first match, or 0 if there is none.
	''' </summary>
	Private Function findpos2(ByVal striing As Object, ByVal letter As Object) As Object
		Dim k As Integer
		Dim slength As Integer
		slength = VB.Len(striing)
		findposition = 0
		For k = 1 To slength
			If VB.Mid(striing, k, 1) = letter Then
				findpos2 = k : Exit Function
			End If
		Next 
		findpos2 = 0
	End Function
	
	''' <summary>
	''' Leaves the position of the last match in findposition, or 0 if none. For "1,234,567" and ","
	''' that is 6. Callers must set striing and letter first.
	''' </summary>
	Private Sub findpos()
		Dim k As Integer
		Dim slength As Integer
		slength = VB.Len(striing)
		findposition = 0
		answer = 0
		For k = 1 To slength
			If VB.Mid(striing, k, 1) = letter Then answer = k
			findposition = answer
		Next 
	End Sub
	
	Private Sub papertape_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles papertape.DoubleClick
		If eror = 0 Then
			Call clearcolor()
			Display.Text = ""
			' Captured before locncon, which may call BASEset_Click, so trimmer still sees the
			' mode in effect at the click.
			basesettext = BASEset.Text
			Call locncon(papertape.Text)
			Call trimmer(papertape.Text)
		End If
	End Sub
	''' <summary>
	''' Each marker found (oct, bin, hex, colon) sets baseincrement and calls BASEset_Click; when
	''' several appear, the later checks run last.
	''' </summary>
	Sub locncon(ByVal strng As Object)
		con = 0 'reset
		loc = stringsearch((strng), "oct")
		If loc <> 0 Then
			baseincrement = 1
			con = 1
			Call BASEset_Click(nosender, noargs)
		End If
		loc = stringsearch((strng), "bin")
		If loc <> 0 Then
			baseincrement = 2
			con = 1
			Call BASEset_Click(nosender, noargs)
		End If
		loc = stringsearch((strng), "hex")
		If loc <> 0 Then
			baseincrement = 3
			con = 1
			Call BASEset_Click(nosender, noargs)
		End If
		loc = stringsearch((strng), ":")
		If loc <> 0 Then
			If VB.Left(strng, 1) = ":" Or VB.Left(strng, 1) = "!" Then
				baseincrement = 5
				con = 1
				Call BASEset_Click(nosender, noargs)
			Else
				' First/Second lines contain a colon but must not switch to time mode, so they
				' leave the base untouched.
				If VB.Left(Trim(strng), 5) = "First" Or VB.Left(Trim(strng), 6) = "Second" Then
					Exit Sub
				End If
				baseincrement = 0
				con = 1
				Call BASEset_Click(nosender, noargs)
			End If
		Else
			' Within this branch loc is always 0, so only the con = 0 test below can act; a line
			' with no marker at all gets baseincrement 5.
			If loc > 1 Then
				baseincrement = 4
				con = 1
				Call BASEset_Click(nosender, noargs)
			End If
			If con = 0 Then
				baseincrement = 5
				Call BASEset_Click(nosender, noargs)
			Else
				Exit Sub
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Deletes only the last occurrence of z in PTitem. For "%" everything after it goes too, so
	''' "12%3" becomes "12".
	''' </summary>
	Sub remlett(ByVal z As Object)
		striing = PTitem
		PTlength = VB.Len(striing) 'determine position to clip pertinent portion of right( string or left( string for expression.
		callanswer = 0
		letter = z
		'routine findlett..........................
		Call findlett()
		'end of findlett sub...............
		callanswer = findletter
		If callanswer = 1 Then '  ****   nested if from conditions statement
			'  Find the position of the comma ,  .................END of clipping of PPD item..........
			callanswer3 = 0
			letter = z
			Call findpos()
			'...........end of findpos sub......................
			callanswer3 = findposition
			striing1 = VB.Left(striing, callanswer3 - 1)
			striing2 = VB.Right(striing, PTlength - callanswer3)
			If z = "%" Then striing2 = ""
			PTitem = striing1 & striing2
		End If
	End Sub
	''' <summary>
	''' Keeps only the text after the last z, so "x:25" becomes "25". Without z the text is
	''' unchanged.
	''' </summary>
	Sub removeleft(ByVal z As Object)
		striing = PTitem
		PTlength = VB.Len(striing) 'determine position to clip pertinent portion of right( string or left( string for expression.
		callanswer = 0
		letter = z
		'routine findlett..........................
		Call findlett()
		'end of findlett sub...............
		callanswer = findletter
		If callanswer = 1 Then '  ****   nested if from conditions statement
			'  Find the position of the colon : .................to clip from left of text
			callanswer3 = 0
			letter = z
			Call findpos()
			'...........end of findpos sub......................
			callanswer3 = findposition
			PTitem = VB.Right(PTitem, PTlength - callanswer3)
		End If
	End Sub
	
	Sub stripcomplex(ByVal PTT As Object)
		Dim q As Short
		Dim i As Short
		' this routine pulls out all the characters in the ppertape which i do not want to be programmed in such
		' as resets.  Therefor i am looking for the non symbols and #'s
		
		PTT = Trim(PTT)
		
		' At most two leading operator or marker characters are dropped.
		For i = 1 To 2
			If VB.Left(PTT, 1) = "*" Or VB.Left(PTT, 1) = "+" Or VB.Left(PTT, 1) = "-" Or VB.Left(PTT, 1) = "÷" Or VB.Left(PTT, 1) = "d" Or VB.Left(PTT, 1) = "q" Or VB.Left(PTT, 1) = "v" Or VB.Left(PTT, 1) = "^" Or VB.Left(PTT, 1) = "i" Or VB.Left(PTT, 1) = "K" Or VB.Left(PTT, 1) = "=" Then PTT = VB.Right(PTT, VB.Len(PTT) - 1)
		Next 
		
		If findpos2((PTT), "i") <> 0 Then
			PTT = replacechar(PTT, " ", "")
			PTT = replacechar(PTT, "+", "")
			PTT = replacechar(PTT, "(", "")
			PTT = replacechar(PTT, ")", "")
			PTT = replacechar(PTT, "*", "")
			PTT = replacechar(PTT, " ", "")
			If IsNumeric(VB.Left(PTT, findpos2((PTT), "i") - 1)) Then
				Call inputsupport() : Display.Text = Trim(PTT)
				If Label4.Text = "Currency" Then Call ChkCurrency_Click(nosender, noargs)
			End If
			' Complex and polar flags exclude each other; setting one pair clears the other.
			iACTIVE = 1
			iLOCK = 1
			pACTIVE = 0
			pLOCK = 0
		Else
			q = findpos2((PTT), "°")
			If q <> 0 Then
				If Label4.Text = "Currency" Then Call ChkCurrency_Click(nosender, noargs)
				PTT = VB.Left(PTT, q - 1)
				Call inputsupport() : Display.Text = Trim(PTT)
				pACTIVE = 1
				pLOCK = 1
				iACTIVE = 0
				iLOCK = 0
			End If
		End If
	End Sub
	
	
	
	
	Sub trimmer(ByVal ppertape As Object)
		Dim currencylength As Short
		Dim currrency As String
		Dim temp As String
		Dim i, j As Short
		callanswer3 = 0
		PTitem = Trim(ppertape)
		PTlength = VB.Len(ppertape)
		
		If VB.Left(PTitem, 1) = ":" Or VB.Left(PTitem, 5) = "First" Then
		ElseIf stringsearch(Replace(PTitem, "bin", ""), "i") = 0 = False Or stringsearch(PTitem, "\") = 0 = False Then
			Call stripcomplex(PTitem)
			Exit Sub 'see if there is a root in the expression which often happens when turning on the ppd while it Is ON.
		End If
		
		If VB.Left(Trim(PTitem), 1) = "@" Then
			Display.Text = PTitem
			fulldisplay = PTitem
			Exit Sub
		ElseIf VB.Left(Trim(PTitem), 1) = ":" Or VB.Left(Trim(PTitem), 1) = "!" Then
			Call clear_Click(nosender, noargs)
			Display.Text = PTitem
			fulldisplay = PTitem
			Exit Sub
		Else
			If VB.Left(Trim(PTitem), 5) = "First" Or VB.Left(Trim(PTitem), 6) = "Second" Then
				Dim k As Short
				For k = 1 To PTlength
					' Drops the colon and the one character after it.
					If VB.Mid(PTitem, k, 1) = ":" Then PTitem = VB.Right(PTitem, PTlength - k - 1) : Exit For
				Next 
				Display.Text = "@" & Trim(PTitem) : fulldisplay = Display.Text : Exit Sub
			Else
				For j = 1 To PTlength
					If VB.Mid(PTitem, j, 1) = ":" Then 'WE have an x,time, or currency markers at this point
						' now it is possible that we have an x,time, or currency fixture on the right of the colon :
						'   or on the left of the =  sign. so lets take care of the right first.  Note : if there is a y: or y, nothing to drop.
						If VB.Mid(PTitem, j + 3, 1) = ":" Then 'only for time we want to take off the characters to the closing paren.
							Display.Text = PTitem
							' take off leading x or y if there is one.
							If IsNumeric(VB.Left(Display.Text, 1)) Then
							Else
								Display.Text = VB.Right(Display.Text, PTlength - 1)
								If IsNumeric(VB.Left(Display.Text, 1)) Then
								Else
									Display.Text = VB.Right(Display.Text, PTlength - 2)
								End If
							End If
							'now remove the ( and all to the right of it in the string.
							Dim A, x As Short
							x = VB.Len(Display.Text)
							For A = 1 To x
								If VB.Mid(Display.Text, A, 1) = "(" Then Display.Text = Trim(VB.Left(Display.Text, A - 1)) : Exit For
							Next 
							Exit Sub
						End If
					End If
				Next 
				If VB.Left(PTitem, 1) = "+" Or VB.Left(PTitem, 1) = "-" Or VB.Left(PTitem, 1) = "*" Or VB.Left(PTitem, 1) = "÷" Or VB.Left(PTitem, 1) = "d" Or VB.Left(PTitem, 1) = "q" Or VB.Left(PTitem, 1) = "v" Or VB.Left(PTitem, 1) = "^" Or VB.Left(PTitem, 1) = "i" Or VB.Left(PTitem, 1) = "K" Then PTitem = VB.Right(PTitem, VB.Len(PTitem) - 1)
				If VB.Left(PTitem, 1) = "+" Or VB.Left(PTitem, 1) = "-" Or VB.Left(PTitem, 1) = "*" Or VB.Left(PTitem, 1) = "÷" Or VB.Left(PTitem, 1) = "d" Or VB.Left(PTitem, 1) = "q" Or VB.Left(PTitem, 1) = "v" Or VB.Left(PTitem, 1) = "^" Or VB.Left(PTitem, 1) = "i" Or VB.Left(PTitem, 1) = "K" Then PTitem = VB.Right(PTitem, VB.Len(PTitem) - 1)
			End If 'end of else first second
		End If 'end of else ":".
		If Label4.Text = "Currency" Or memcolor(memset) = "Cur" Then
			z = "|"
			Call remlett(z)
		End If
		currencylength = VB.Len(currencies)
		PTlength = VB.Len(PTitem)
		' currencies is read as 2-character codes. Only the first match of each code is removed,
		' and PTlength shrinks by 2 to match.
		For i = 1 To currencylength - 1 Step 2
			currrency = VB.Mid(currencies, i, 2)
			For j = 1 To PTlength - 1
				If currrency = VB.Mid(PTitem, j, 2) Then PTitem = VB.Left(PTitem, j - 1) & VB.Right(PTitem, PTlength - 1 - j) : PTlength = PTlength - 2 : Exit For
			Next 
		Next 
		
		' A parenthesised value becomes negative: "(25)" turns into "-25" once ")" is removed
		' below.
		PTitem = replacechar(PTitem, "(", "-")
		' remlett removes one comma per call, so it repeats until nothing changes. "1,234,567"
		' needs two passes.
		Do 'charecters to be excluded from the 2D array params
			temp = PTitem
			z = ","
			Call remlett(z)
			If temp = PTitem Then Exit Do
		Loop 
		z = "%"
		Call remlett(z)
		z = ")"
		Call remlett(z)
		z = ":"
		Call removeleft(z)
		z = "="
		Call removeleft(z)
		z = ","
		Call removeleft(z)
		z = "#"
		Call removeleft(z)
		
		
		'characters stripped before being diaplayed.
		If BASEset.Text = "hex" Then
			PTitem = Trim(PTitem)
			If VB.Right(PTitem, 1) = "x" Then
				' Cuts the trailing base marker: three characters, or four when the text ends in
				' "x".
				Display.Text = VB.Left(PTitem, VB.Len(PTitem) - 4)
			Else
				Display.Text = VB.Left(PTitem, VB.Len(PTitem) - 3)
			End If
			Display.Text = Trim(Display.Text)
		Else
			' A zero or non-numeric value leaves the display empty, since the double-click handler
			' cleared it.
			If Val(PTitem) = 0 Then Exit Sub
			PTitem = Val(PTitem)
			PTitem = Trim(Str(CDbl(PTitem)))
			If BASEset.Text = "dec" Then
				' basesettext holds the base read before locncon ran, so the value is converted
				' back to that mode. Int drops any fraction for oct, bin, hex and time.
				Select Case basesettext
					Case "oct"
						baseincrement = 1
						Call BASEset_Click(nosender, noargs) 'if octadecimal call the convert4 oct module to change the answer to in to octo
						Display.Text = decoct(Int(PTitem), 8)
					Case "bin"
						baseincrement = 2
						Call BASEset_Click(nosender, noargs) 'if binary call the convert4 bin module
						Display.Text = decoct(Int(PTitem), 2)
					Case "hex"
						baseincrement = 3
						Call BASEset_Click(nosender, noargs) 'if hex call the convert4 hex module
						Display.Text = dechex(Int(PTitem), 16)
					Case "TIM"
						baseincrement = 0
						Call BASEset_Click(nosender, noargs)
						Call uncombtime(Int(PTitem))
						Display.Text = hmstime
					Case "dec"
						baseincrement = 4
						Call BASEset_Click(nosender, noargs)
						Display.Text = PTitem
						If IsNumeric(Display.Text) = True And iACTIVE = 0 And pACTIVE = 0 Then
							Call expbox()
						End If
				End Select
			Else
				Display.Text = PTitem
			End If
			' now reset the display text incase it is in a mode other than dec.
			Display.Text = fractionalanswerhandler(Display.Text)
			digitcount = 1
		End If
	End Sub
	Private Sub Scrolltape_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Scrolltape.Scroll
		Scrolltape_Change(eventArgs.NewValue)
		' Focus goes back to the equals button after scrolling the tape.
		equal.Focus()
	End Sub
	Private Function qualify(ByVal entry As Object) As Object
		If IsNumeric(Display.Text) Or BASEset.Text = "hex" Then 'the hex change is for currency to run
			qualify = 1 : Exit Function
		ElseIf ((findpos2((Display.Text), "\") <> 0 Or findpos2((Display.Text), "i") <> 0) And fulldisplay = "") Then
			qualify = 1 : Exit Function
		Else
			qualify = 0 : Exit Function
		End If
	End Function
End Class
