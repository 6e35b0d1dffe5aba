' Restores the calculator's whole working state from a file already open as number 1, re-runs its
' click handlers so the controls match, and supplies the editing, time-conversion, plus-key and
' tape-drawing routines built on the same form-level fields. loadmemoryguts reads values in one
' fixed sequence, sizing arrays from counts read earlier in the stream. hmstosecs cleans the
' display text and hands it to combtime, which leaves seconds in sectime; uncombtime turns seconds
' back into h:mm:ss in hmstime. plus_Click may route through director to replay a pending
' operation, and writeout redraws papertape from tapelist up to row rw.
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Every value is read sequentially with Input, so each read consumes the next field; adding,
    ''' removing or reordering one read shifts every field after it, including reads that seem to
    ''' repeat.
    ''' </summary>
    Public Sub loadmemoryguts()

        liste("    Memory Loaded from ...")

        ' A failing read jumps to err, which only sets the display text, so fields read before the
        ' failure keep their new values.
        On Error GoTo err

        Input(1, ds)
        ' Pads ds to at least two characters, e.g. "5" becomes "5 ".
        If Len(ds) < 2 Then ds = ds & " "
        Input(1, paren)

        ' The nine stack arrays get indices 0..paren, so stackpost read later must not exceed
        ' paren or the stack loop fails into err.
        ReDim stackjump(paren)
        ReDim stackjump2(paren)
        ReDim stackjump2a(paren)
        ReDim stackop(paren)
        ReDim stack(paren)
        ReDim stackfirst(paren)
        ReDim stacksecond(paren)
        ReDim stackdigitcount(paren)
        ReDim stackrt(paren)

        Input(1, bloat)
        ' bloat bounds the n1 X/Y pairs read further down.
        ReDim Xinput(bloat)
        ReDim Yinput(bloat)

        Input(1, stathelp)
        ReDim meendata(stathelp)
        ReDim meddata(stathelp)
        ' stathelp bounds the meancount mean/median entries read after checkmeancount.
        ReDim values(2, stathelp)

        Input(1, BASEset.Text)
        Input(1, memset)

        For i = 0 To 9
            Input(1, memory(i))
            ' Any ';' in a stored memory text is turned into ','.
            If findpos2(memory(i), ";") <> 0 Then memory(i) = replacechar(memory(i), ";", ",")
            Input(1, memcolor(i))
        Next

        memcolorset(memcolor(memset))
        Mem.Items.Clear()

        ' memset is stepped back one, wrapping 0 to 9, before selectMem_Click runs; a stored 3
        ' becomes 2.
        memset = memset - 1
        If memset = -1 Then memset = 9

        selectMem_Click(nosender, noargs)


        Input(1, baseincrement)
        ' Same step-back as memset, wrapping 0 to 5.
        baseincrement = baseincrement - 1
        If baseincrement = -1 Then baseincrement = 5

        Input(1, meancount)
        checkmeancount()

        If meancount <> 0 Then
            ' Entries go into indices 1..meancount; index 0 is left as ReDim set it.
            For i = 1 To meancount
                Input(1, meendata(i))
                Input(1, meddata(i))
            Next
        End If

        Input(1, n1)
        Input(1, n2)

        ' stackpost is read here, before the X/Y lists, but used only after them, matching the
        ' field order in the file.
        Input(1, stackpost)

        If n1 <> 0 Then
            For i = 1 To n1
                Input(1, Xinput(i))
                Input(1, Yinput(i))
            Next
        End If


        If n2 <> 0 Then
            For i = 1 To n2
                Input(1, X1input(i))
                Input(1, X2input(i))
                Input(1, Y2input(i))
            Next
        End If

        ' Nine fields per stack level, levels 1..stackpost, in exactly this order.
        For i = 1 To stackpost
            Input(1, stack(i))
            Input(1, stackrt(i))
            Input(1, stackdigitcount(i))
            Input(1, stackop(i))
            Input(1, stackfirst(i))
            Input(1, stacksecond(i))
            Input(1, stackjump(i))
            Input(1, stackjump2(i))
            Input(1, stackjump2a(i))
        Next

        Input(1, memoryX)
        Input(1, memoryY)
        Input(1, Xfactor)
        Input(1, iACTIVE)
        Input(1, iLOCK)
        Input(1, pACTIVE)
        Input(1, pLOCK)
        Input(1, a)
        Input(1, b)
        Input(1, a2)
        Input(1, b1)
        Input(1, b2)
        Input(1, m)


        Input(1, Decimalplaces.Text)
        ' Steps the stored places back one with 0 wrapping to 15; Str gives a leading space, so
        ' "4" becomes " 3".
        Decimalplaces.Text = Str(Val(Decimalplaces.Text) - 1)
        If Val(Decimalplaces.Text) = -1 Then Decimalplaces.Text = "15"
        ChkCurrency_Click(nosender, noargs)

        Input(1, Label4.Text)
        ' "Real" is shown with four leading spaces.
        If Trim(Label4.Text) = "Real" Then Label4.Text = "    " & Label4.Text

        BASEset_Click(nosender, noargs)


        Input(1, firstnumber)
        Input(1, meen)
        Input(1, sumdeviations)

        Input(1, runningtotal)
        Input(1, runtotal)

        Input(1, opp)
        Input(1, operation)
        ' A lone space read back means no pending operation.
        If operation = " " Then operation = ""

        Input(1, tapeback)
        Input(1, firstnumbersquared)

        Input(1, Display.Text)
        Input(1, fulldisplay)

        Input(1, trigfunction.Text)
        trigfunctionhold = trigfunction.Text

        Input(1, Conversion_Renamed.Text)
        conversionhold = Conversion_Renamed.Text

        Input(1, constants_Renamed.Text)
        constantshold = constants_Renamed.Text

        Input(1, decimalcount)
        Input(1, digitcount)
        Input(1, blocker)
        Input(1, dcount)
        Input(1, closepare)
        Input(1, closepar)
        Input(1, preprint)
        Input(1, operationexecute)
        ' sumdeviations is read a second time here, so this later value is what is kept; the read
        ' must stay because it consumes its field.
        Input(1, sumdeviations)
        Input(1, finished)
        Input(1, firstnumberc)

        Input(1, regression.Text)
        Input(1, multipleregression.Text)
        Input(1, secondnumber)

        Input(1, secondnumberc)
        Input(1, answerc)

        Input(1, ebox.Visible)
        Input(1, meensqrd)
        Input(1, oppar)

        ' Second pair of reads into the regression texts; these later values win.
        Input(1, regression.Text)
        Input(1, multipleregression.Text)

        Input(1, mean.Text)
        meanhold = mean.Text

        Input(1, scrll)
        Input(1, response)
        Input(1, follower)
        Input(1, ypresent)
        Input(1, eror)

        Input(1, xpresent)
        Input(1, lockout2)
        Input(1, changeenter)

        Input(1, fntrap)
        Input(1, fntrapc)

        Input(1, DT)
        Input(1, opec)
        Input(1, runner2)

        Input(1, memred)
        Input(1, memread)
        Input(1, precent)
        Input(1, pii)
        Input(1, getmean)
        Input(1, super)
        Input(1, konstanttrap)
        Input(1, dtdt)
        Input(1, savver)

        Input(1, front)
        Input(1, length)

        Input(1, quad2)
        Input(1, quad3)

        Input(1, openforinterest)
        Input(1, firstnumbersquared)
        Input(1, equalsign)

        ' FileClose with no arguments closes every open file.
        FileClose()


        On Error GoTo 0

        ' Replay flags are raised only when loaded data lists are non-empty.
        If n1 > 0 Then replay = 1
        If n2 > 0 Then replay2 = 1

        equal.Focus()
        Exit Sub

err: 
        Display.Text = "Bad Data File"

    End Sub

    ''' <summary>
    ''' Resets digit entry so the next key starts a new number, marks an operation as done and
    ''' scrolls the tape to the top.
    ''' </summary>
    Private Sub functionsupport()

        decimalcount = 0
        digitcount = 0
        operationexecute = 1
        opec = 1
        follower = 1
        Scrolltape.Value = 0

    End Sub

    Private Sub backspace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles backspace.Click

        Dim Letlater As Integer
        Dim stringy As String

        ' No editing while eror is set.
        If eror <> 0 Then Exit Sub

        ' When fulldisplay holds text it is the buffer edited; otherwise Display is edited
        ' directly.
        If fulldisplay = "" Then
            Letlater = Len(Display.Text)
            stringy = Microsoft.VisualBasic.Right(Display.Text, 1)
        Else
            Letlater = Len(fulldisplay)
            stringy = Microsoft.VisualBasic.Right(fulldisplay, 1)
        End If

        ' Entry flags are undone only when editing Display, matching the character about to be
        ' removed.
        If stringy = "." And fulldisplay = "" Then decimalcount = 0

        If stringy = ":" And fulldisplay = "" Then
            ' Removing a ':' steps decimalcount down one, 2 to 1 or 1 to 0, with unlock3 following
            ' it.
            If decimalcount = 1 Then
                decimalcount = 0
                unlock3 = 0
            End If
            If decimalcount = 2 Then
                decimalcount = 1
                unlock3 = 1
            End If
        End If

        If stringy = "E" And expdecimal = 1 And fulldisplay = "" Then
            expdecimal = 0
            decimalcount = 0
        End If

        If (stringy = "i" Or stringy = "\") And fulldisplay = "" Then
            iACTIVE = 0
            iLOCK = 0
            pACTIVE = 0
            pLOCK = 0
        End If

        If Letlater > 0 Then

            Letlater = Letlater - 1

            If fulldisplay = "" Then
                Display.Text = Microsoft.VisualBasic.Left(Display.Text, Letlater)
                ' digitcount follows the new length, e.g. "123" becomes "12" with digitcount 2.
                digitcount = Letlater
                operationexecute = 0
            Else
                fulldisplay = Microsoft.VisualBasic.Left(fulldisplay, Letlater)
                ' Display shows at most the last 13 characters of fulldisplay; a 19-character
                ' buffer shows its characters 7 to 19.
                If Len(fulldisplay) < 13 Then
                    Display.Text = fulldisplay
                Else
                    Display.Text = Microsoft.VisualBasic.Right(fulldisplay, 13)
                End If
            End If

            memread = 0

        End If

        equal.Focus()

    End Sub
	
	''' <summary>
	''' Calls the handler of the pending operation; any other operation value does nothing.
	''' </summary>
	Private Sub director()
		
		' With directed set, plus_Click skips its running-total branch and goes on to
		' applyoperation instead of calling back here.
		directed = 1
		
		If operation = "+" Then plus_Click(plus, New System.EventArgs())
		If operation = "-" Then minus_Click(minus, New System.EventArgs())
		If operation = "*" Then times_Click(times, New System.EventArgs())
		If operation = "/" Then divide_Click(divide, New System.EventArgs())
        If operation = "^" Then ythpower_Click(ythpower, New System.EventArgs())
		If operation = "%" Then percent_Click(percent, New System.EventArgs())

	End Sub
	
	''' <summary>
	''' Parses "[-]h:m[:s]" into hourrs, minuttes and secconds and sets sectime to the sign plus Str
	''' of the total seconds.
	''' </summary>
	Private Sub combtime(ByVal receivedtime As Object)
		
		Dim locat2 As Short
		Dim keeper As Short
		Dim spack As String
		Dim count As Short
		Dim locat3 As Short
		Dim lengthy As Short
		
		receivedtime = Trim(receivedtime)
		
		hourrs = 0
		minuttes = 0
		secconds = 0
		keeper = 0
		spack = ""
		count = 0
		locat3 = 0
		
		lengthy = Len(receivedtime)
		
		' The sign is split off so the parsed parts are unsigned; Str then adds a space, giving
		' e.g. "- 90".
		If Microsoft.VisualBasic.Left(receivedtime, 1) = "-" Then
			receivedtime = Microsoft.VisualBasic.Right(receivedtime, lengthy - 1)
			lengthy = lengthy - 1
			spack = "-"
		End If
		
		For locat2 = 1 To lengthy
			
			If Mid(receivedtime, locat2, 1) = ":" Then
				
				' The first colon fixes the hours; count is still 0 here, so the minutes test
				' below waits for a later colon.
				If keeper = 0 Then
					
					keeper = locat2
					
					hourrs = Val(Microsoft.VisualBasic.Left(receivedtime, locat2 - 1))
					
				End If
				
				' The second colon ends the minutes; further colons are ignored, and Val reads the
				' seconds only up to the next non-digit.
				If count = 1 And locat3 = 0 And keeper <> 0 Then
					
					locat3 = locat2
					
					minuttes = Val(Mid(receivedtime, keeper + 1, locat3 - keeper - 1))
					
				End If
				
				count = 1
				
			End If
			
		Next locat2
		
		' "1:02:03" gives 1, 2 and 3, so 3723; "5:30" has one colon, giving 5 hours 30 minutes,
		' 19800; text with no colon has keeper 0, so the whole text is read as minutes.
		If locat3 <> 0 Then
			secconds = Val(Microsoft.VisualBasic.Right(receivedtime, lengthy - locat3))
		Else
			minuttes = Val(Microsoft.VisualBasic.Right(receivedtime, lengthy - keeper))
		End If
		
		sectime = spack & Str(hourrs * 60 * 60 + minuttes * 60 + secconds)
		
	End Sub
	
	''' <summary>
	''' Inverse of combtime: 3723 gives 1 hour, 2 minutes, 3 seconds, so hmstime "1:02:03".
	''' </summary>
	Private Sub uncombtime(ByVal receivedseconds As Object)
		
		Dim first As String
		Dim in_Renamed As String
		Dim sec As String
		
        Dim ua As Short


        first = ""

        hourrs = 0
        minuttes = 0
        secconds = 0

        ' Empty input leaves hmstime unchanged and the three parts at zero.
        If receivedseconds = "" Then Exit Sub

        If Val(receivedseconds) < 0 Then
            receivedseconds = Str(-1 * Val(receivedseconds))
            first = "-"
        End If

        Do While Not (receivedseconds < 3600)
            hourrs = hourrs + 1
            receivedseconds = receivedseconds - 3600
        Loop

        Do While Not (receivedseconds < 60)
            minuttes = minuttes + 1
            receivedseconds = receivedseconds - 60
        Loop

        ' Minutes and seconds are padded only when one character long; hours are never padded.
        If Len(Trim(Str(minuttes))) = 1 Then
            in_Renamed = "0" & Trim(Str(minuttes))
        Else
            in_Renamed = Trim(Str(minuttes))
        End If

        secconds = receivedseconds

        If Len(Trim(Str(secconds))) = 1 Then
            sec = "0" & Trim(Str(secconds))
        Else
            sec = Trim(Str(secconds))
        End If

        hmstime = first & Trim(Str(hourrs)) & ":" & in_Renamed & ":" & sec

        first = ""

    End Sub
	
	''' <summary>
	''' Converts the h:m:s text in Display to seconds in place, keeping the sign in front.
	''' </summary>
	Private Sub hmstosecs()
		
		Dim first As String
		
		first = ""
		decimalcount = 0
		lengthy = Len(Trim(Display.Text))
		
		If Microsoft.VisualBasic.Left(Display.Text, 1) = "-" Then
			Display.Text = Microsoft.VisualBasic.Right(Display.Text, lengthy - 1)
			lengthy = lengthy - 1
			first = "-"
		End If
		
		' Strips leading zeros, e.g. "007:30" becomes "7:30".
		Do While Display.Text <> ""
			If Microsoft.VisualBasic.Left(Display.Text, 1) = "0" Then
				lengthy = Len(Display.Text)
				If lengthy <> 0 Then
					Display.Text = Microsoft.VisualBasic.Right(Display.Text, lengthy - 1)
				End If
			Else
				Exit Do
			End If
		Loop 
		letter = ":"
		findlett()
		' With no colon found a trailing one is added, so "45" becomes "45:" and is read as 45
		' hours, 162000.
		If findletter = 0 Then
			Display.Text = Display.Text & ":"
			lengthy = lengthy + 1
		End If
		
		If lengthy > 1 Then
			' A single digit after the last colon gets a zero in front, e.g. "1:5" becomes "1:05",
			' 3900 seconds.
			If Mid(Display.Text, lengthy - 1, 1) = ":" Then Display.Text = Microsoft.VisualBasic.Left(Display.Text, lengthy - 1) & "0" & Microsoft.VisualBasic.Right(Display.Text, 1)
		End If
		
		lengthy = 0
		combtime(Display.Text)
		Display.Text = first & Trim(sectime)
		first = ""
	End Sub
	
	Private Sub plus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles plus.Click
		If eror <> 0 Then Exit Sub

		If useENTER = 1 Then
            percent_Click(nosender, noargs)
			Exit Sub
		End If

        ' TIMlock lets the time text be converted once per entry.
        If BASEset.Text = "TIM" And TIMlock = 0 Then hmstosecs()
		TIMlock = 1
		
		' The first press in cashflow mode prints the Discount/NPV header and stops; later presses
		' only re-prompt and then carry on below.
		If equation = "cashflow" Then
            Display.Text = "Discount(%)"
			operationexecute = 1
            decimalcount = 0
			quad = "discount"
			Rediscount = 1
			nudge = 0
			If lockout4 = 0 Then
				lockout4 = 1
				rw = rw - 1
				liste("Discount      NPV")
				liste("------------------------")
				Exit Sub
			End If
		End If
		
		If equation = "stddevgroup" Then
			liste("------------")
			processnumber(firstnumber)
			liste("= " & stump & "   X=" & meencount & "   data=" & meancount)
			If ainttog = "stddev" Or ainttog = "variance" Then
				' Population figures, e.g. sumfxsqrd 50, nmusqrd 40, meencount 5 give variance 2
				' and stddev about 1.414.
				If meencount > 0 Then
					variance = (sumfxsqrd - nmusqrd) / meencount
					stddev = variance ^ 0.5
				End If
				Select Case ainttog
					Case "stddev"
						processnumber(Str(stddev))
						liste("  s(pop)= " & money(stump))
					Case "variance"
						processnumber(Str(variance))
						liste("  s2(pop)= " & stump)
				End Select
				
			End If
			liste("")
			
			' Clears the group counters and prompts for the next value.
			meancount = 0
			meencount = 0
			quad = "p"
			
            Display.Text = "value"
			operationexecute = 1
            decimalcount = 0
			firstnumber = "0"
			firstnumberc = "0"
			firstnumbersquared = 0
			Exit Sub
		End If
		
		If operation = "i" Then Exit Sub
		
		opp = 1
		' With a running total, the pending operation runs first via director, then "+" becomes
		' the pending operation.
		If directed = 0 And runningtotal = 1 Then
			director()
			operation = "+"
			directed = 0
			Exit Sub
		End If
		applyoperation()
	End Sub
	
    Sub writeout()

        ' as you get more to print than the width allows then u need to start scrolling
        Dim spacer22 As Short
        Dim lunch As Integer

        On Error GoTo err

        papertape.Items.Clear()

        ' Up to 24 rows, rw-23 to rw, before wrapped rows are counted.
        topp = rw - 23
        cover = 27
        inck = 0

        If topp < 0 Then topp = 0

        ' Walking back from rw, each wrapped row takes two list lines, so topp moves down once rw
        ' plus wrapped rows passes 23; lunch marks a top row whose head must be dropped.
        For Ifortape = rw To topp Step -1
            wiidth = Len(tapelist(Ifortape))
            If wiidth > cover + 1 Then
                inck = inck + 1
                If rw + inck > 23 Then topp = topp + 1
            End If
            If Ifortape <= topp Then
                lunch = 0
                If Ifortape < topp Then
                    lunch = 1
                    topp = topp - 1
                End If
                Exit For
            End If
        Next Ifortape

        For Ifortape = topp To rw
            wiidth = Len(tapelist(Ifortape))
            ' Rows over 28 characters show their first 27, then the rest right-aligned to 27
            ' columns: a 35-character row gives 19 spaces plus its last 8.
            If wiidth > cover + 1 Then
                If Ifortape = topp And lunch = 1 Then
                Else
                    papertape.Items.Add(Microsoft.VisualBasic.Left(tapelist(Ifortape), cover))
                End If
                spacer = ""
                For spacer22 = 1 To cover - (wiidth - cover) Step 1
                    spacer = spacer & " "
                Next
                papertape.Items.Add(spacer & Microsoft.VisualBasic.Right(tapelist(Ifortape), wiidth - cover))
            Else
                papertape.Items.Add(tapelist(Ifortape))
            End If
        Next Ifortape

        ' A pending vv advances rw by one after drawing.
        If vv <> 0 Then
            rw = rw + 1
            vv = 0
        End If

        equal.Focus()

        On Error GoTo 0

        Exit Sub
err:

        Display.Text = "writeout error"

    End Sub

End Class
