' Handles the parenthesis keys, the Equations and statistics menu items, and helpers for median,
' mode and net present value. Opening a parenthesis pushes the calculator's in-progress state onto
' parallel arrays indexed by stackpost. Closing one evaluates the inner expression through
' equal_Click and pops that state back. Menu items route through equationsender or
' equationsender2, which clear the calculator, store the equation name in equation and the first
' input slot in quad, and put a prompt in the display for ENTER-driven entry; equationsender2 also
' sets a variant in ainttog. callenterstat does the same for grouped statistics, first replaying
' stored groups into running sums, and these starters return early while an error is flagged or an
' operation is pending.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Pushes the expression typed so far so that a sub-expression starts from empty working
	''' values; CP_Click restores the same fields from the same index.
	''' </summary>
	Private Sub OP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OP.Click
		Dim closemult As String
		
		If eror Then Exit Sub
		
		' An operation code of "i" blocks parentheses here and in CP_Click.
		If operation = "i" Then Exit Sub
		
		
		If eror = 0 Then
			' A finished result is cleared first, so a parenthesis typed after a result starts a
			' new expression instead of pushing the old one.
			If finished = 1 Then
				zero()
				finished = 0
				Display.Text = ""
			End If
			
			' stackpost is the nesting depth; depth 1 uses index 1, so index 0 is not filled here.
			stackpost = stackpost + 1
			
			
			' paren doubles until it exceeds stackpost, and ReDim Preserve keeps the outer levels;
			' e.g. paren 4 with a push to depth 4 gives paren 8 and arrays indexed 0 to 8. The
			' arrays are resized together because each level is stored at one index across them.
			If stackpost >= paren Then
				Do While stackpost >= paren
					paren = paren * 2
				Loop 
				
				ReDim Preserve stackjump(paren)
				ReDim Preserve stackjump2(paren)
				ReDim Preserve stackjump2a(paren)
				ReDim Preserve stackop(paren)
				ReDim Preserve stack(paren)
				ReDim Preserve stackfirst(paren)
				ReDim Preserve stacksecond(paren)
				ReDim Preserve stackdigitcount(paren)
				ReDim Preserve stackrt(paren)
			End If
			
			
			
			' closemult marks pending jump2 and jump2a in the log line: jump2 alone gives "-  ",
			' jump2a alone "  -", both "-    -".
			If jump2 <> "" Then
				closemult = "-  "
			End If
			
			If jump2a <> "" Then
				closemult = closemult & "  " & "-"
			End If
			
			liste(operation & spaces & closemult & "[")
			
			' inputsupport runs only when runningtotal is 0, and it runs before the display value
			' is read into the stack.
			If runningtotal = 0 Then inputsupport()
			If Display.Text = "" Then Display.Text = "0"
			
			' The stack slot holds decimal text: hex goes through hexdec with radix 16, and octal
			' and binary both go through octdec with radix 8 or 2. Any other BASEset text leaves
			' the slot as it was.
			Select Case BASEset.Text
				Case "dec"
					stack(stackpost) = Display.Text
				Case "hex"
					stack(stackpost) = hexdec(Display.Text, 16)
				Case "oct"
					stack(stackpost) = octdec(Display.Text, 8)
				Case "bin"
					stack(stackpost) = octdec(Display.Text, 2)
			End Select
			
			stackrt(stackpost) = runningtotal
			stackdigitcount(stackpost) = dcount
			stackop(stackpost) = operation
			stackfirst(stackpost) = firstnumber
			stackjump(stackpost) = jump
			stackjump2(stackpost) = jump2
			stackjump2a(stackpost) = jump2a
			' CP_Click reads oppar: 1 means the parenthesis was just opened, so closing it only
			' logs the display instead of evaluating.
			oppar = 1
			' The display and the working operands are reset after they are saved, so the inner
			' expression starts at 0 before functionsupport runs.
			Display.Text = 0
			
			digitcount = 0
			runningtotal = 0
			jump = ""
			jump2 = ""
			jump2a = ""
			operation = ""
			functionsupport()
		End If
		equal.Focus()
	End Sub
	
	''' <summary>
	''' Pops one parenthesis level. Anything pending inside is evaluated first, then the outer
	''' operands, operation, running total and jump flags saved by OP_Click are restored, while the
	''' inner result stays in the display.
	''' </summary>
	Private Sub CP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CP.Click
		Dim ua As Short
		
		If eror Then Exit Sub
		
		If operation = "i" Then Exit Sub
		
		If eror = 0 Then
			
			
			' At depth 0 nothing happens, so an unmatched close parenthesis is ignored.
			If stackpost > 0 Then
				' oppar 0 means work is pending inside, so closepar is set and equal_Click
				' evaluates it before the outer state returns. Case 1 only logs the display when
				' jump is empty, and case 2 just clears the flag.
				Select Case oppar
					Case 0
						closepar = 1
						equal_Click(equal, New System.EventArgs())
					Case 1
						oppar = 0
						If jump = "" Then
							liste("   " & Display.Text)
						End If
					Case 2
						oppar = 0
				End Select
				
				
				
				closepare = 1
				
				digitcount = stackdigitcount(stackpost)
				
				
				' The saved operand goes to firstnumber in Real mode and to firstnumberc
				' otherwise, chosen by the trimmed Label4 text.
				If VB.Trim(Label4.Text) = "Real" Then
					firstnumber = (stack(stackpost))
				Else
					firstnumberc = (stack(stackpost))
				End If
				
				operation = stackop(stackpost)
				
				
				runningtotal = stackrt(stackpost)
				jump = stackjump(stackpost)
				jump2 = stackjump2(stackpost)
				jump2a = stackjump2a(stackpost)
				
				liste(spaces & "]")
				
				' The level is popped only after every read above, since they all index with the
				' current stackpost.
				stackpost = stackpost - 1
				supp = 1
				
				
			End If
			
		End If
		equal.Focus()
	End Sub
	
	
	''' <summary>
	''' Sorts meddata(1..meancount) ascending with a bubble sort, repeating passes until one makes
	''' no swap, then takes the middle value.
	''' </summary>
	Sub medianmaker()
		
		
		flip = 1
		
		Do While flip
			
			flip = 0
			
			For i = 1 To meancount - 1
				
				If meddata(i) > meddata(i + 1) Then
					
					trans = meddata(i + 1)
					meddata(i + 1) = meddata(i)
					meddata(i) = trans
					flip = 1
					
				End If
				
			Next 
			
		Loop 
		
		' meancount / 2 differs from its Int only for odd counts: for 5, Int(5/2)+1 = 3 picks the
		' third item; for 4, items 2 and 3 are averaged.
		If meancount / 2 <> Int(meancount / 2) Then
			median = (meddata(Int(meancount / 2) + 1))
		Else
			median = (meddata(Int(meancount / 2)) + meddata(Int(meancount / 2) + 1)) / 2
		End If
		' memred and nextmedian are read from stump after processnumber runs, so this order must
		' stay.
		processnumber(Str(median))
		
		memred = "   (med = " & money(stump) & ")"
		nextmedian = Val(stump)
	End Sub
	
	''' <summary>
	''' Finds the most frequent value in meddata(1..meancount). The last entry is passed through
	''' processnumber and replaced with stump first, then the data is sorted the same way as in
	''' medianmaker.
	''' </summary>
	Sub modemaker()

		processnumber(Str(meddata(CInt(meancount))))
		meddata(CInt(meancount)) = stump
		
		
		
		flip = 1
		
		Do While flip
			
			flip = 0
			
			For i = 1 To meancount - 1
				
				If meddata(i) > meddata(i + 1) Then
					
					trans = meddata(i + 1)
					meddata(i + 1) = meddata(i)
					meddata(i) = trans
					flip = 1
					
				End If
				
			Next 
			
		Loop 
		
		' Row 1 of values holds each sorted value, and row 2 counts it plus its later equal
		' values, so only the first copy gets the full count; for 2,3,3,5 the counts are 1,2,1,1.
		For i = 1 To meancount
			values(1, i) = meddata(i)
			values(2, i) = 1
			For k = i + 1 To meancount
				If meddata(i) = meddata(k) Then values(2, i) = values(2, i) + 1
			Next 
		Next 
		' The strict > keeps the first value that reaches the top count, which is the smallest
		' because the data is sorted: for 3,3,5,5 the mode is 3, and with no repeats it is the
		' smallest value. With meancount 0 nothing is assigned and mode keeps its earlier value.
		highcount = 0
		
		For i = 1 To meancount
			If values(2, i) > highcount Then
				mode = values(1, i)
				highcount = CInt(values(2, i))
			End If
		Next 
		processnumber(Str(mode))
		
		memred = "   (mde = " & money(stump) & ")"
		
		
	End Sub
	
	
	
	''' <summary>
	''' Starts a guided entry: it clears the calculator, shows ENTER, records equation and quad,
	''' puts the prompt in the display and logs the title. Only the exact quadratic and cubic titles
	''' also log their general form and a blank line.
	''' </summary>
	Sub equationsender(ByVal equationname As Object, ByVal prompt As Object, ByVal startquad As Object, ByVal title As Object)
		
		If eror Then Exit Sub
		
		If operation <> "" Then Exit Sub
		clear_Click(nosender, noargs)
		ENTER.Visible = True
		equation = equationname
		Display.Text = prompt
		quad = startquad
		liste(title)
		Select Case title
			Case "Quadratic Equations."
				liste("aX^2 + bX + c = 0")
				liste("")
			Case "Cubic Equations."
				liste("aX^3 + bX^2 +cX + d = 0")
				liste("")
		End Select
	End Sub
	
	''' <summary>
	''' Each handler passes the equation name, display prompt, first quad value and log title
	''' unchanged to a starter.
	''' </summary>
	Private Sub Quadratic2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Quadratic2.Click
		equationsender("quadratic", "input a", "a", "Quadratic Equations.")
	End Sub
	
	Private Sub Bessel2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bessel2.Click
		equationsender("bessel", "input n (0)", "n", "Bessel Function.")
	End Sub
	
	Private Sub Cubic2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cubic2.Click
		equationsender("cubic", "input a", "a", "Cubic Equations.")
	End Sub
	
	Private Sub MortgagePayment2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MortgagePayment2.Click
		equationsender("mortgage", "inpt principal", "P", "Loan (mortgage) Payment.")
	End Sub
	
	Private Sub MaxLoan_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxLoan.Click
		equationsender("maxloan", "max payment", "P", "Maximum Loan Calc.")
	End Sub
	
	Private Sub Amortize2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Amortize2.Click
		equationsender("amortize", "inpt principal", "P", "Amortization Schedule")
	End Sub
	
	Private Sub FutureValue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FutureValue.Click
		equationsender("futurevalue", "Principal", "P", "Future Value of Investment")
	End Sub
	
	Private Sub PresentValue2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PresentValue2.Click
		equationsender("presentvalue", "target $$$", "P", "Present Value of Investment")
	End Sub
	
	Private Sub MaxInterest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxInterest.Click
		' interestannuity serves several menu items; only the ainttog value passed here
		' (loaninterest) tells them apart.
		equationsender2("interestannuity", "payment", "P", "loaninterest", "Loan Interest")
	End Sub
	
	''' <summary>
	''' The gas-law inputs are zeroed. RR is the gas constant in L·atm per mol·K, held as text, and
	''' Tcorrection 273.15 is the Celsius-to-Kelvin offset; the Kelvin handler below uses 0.
	''' </summary>
	Private Sub LAtmCelsius_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LAtmCelsius.Click
		qda = ""
		qde = ""
		p = 0
		vol = 0
		moles = 0
		temp = 0
		RR = "0.082058"
		Tcorrection = 273.15
		equationsender2("IdealGasLaw", "P (atm)", "P", "latmcelsius", "Ideal Gas Law (°C)")
	End Sub
	
	Private Sub LAtmKelvin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LAtmKelvin.Click
		qda = ""
		qde = ""
		p = 0
		vol = 0
		moles = 0
		temp = 0
		RR = "0.082058"
		Tcorrection = 0
		equationsender2("IdealGasLaw", "P (atm)", "P", "latmkelvin", "Ideal Gas Law (K)")
	End Sub
	
	Private Sub MaxPeriods_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxPeriods.Click
		equationsender2("interestannuity", "payment", "P", "loanperiod", "Years to repay loan.")
	End Sub
	
	''' <summary>
	''' Logs fulldisplay once if it contains an "m" followed directly by a digit: "2*m1+3" is
	''' logged, but "sum" and "m+1" are not, since Mid past the end returns an empty string. It
	''' changes no state.
	''' </summary>
	Sub loadmemequation()
		Dim place As Short
		For place = 1 To VB.Len(fulldisplay)
			If VB.Mid(fulldisplay, place, 1) = "m" Then
				If IsNumeric(VB.Mid(fulldisplay, place + 1, 1)) Then
					liste(fulldisplay)
					
					Exit For
				End If
			End If
		Next 
	End Sub
	
	
	Private Sub givenYsolveforX_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles givenYsolveforX.Click
		loadmemequation()
		' An empty display ends here before processequation runs.
		If Display.Text <> "" Then
			processequation(Display.Text)
		Else
			Exit Sub
		End If
		
		' finalfulldisplay is read right after processequation and saved in equationstring before
		' equationsender2 runs, because equationsender2 logs it and checks its leading colon.
		Display.Text = finalfulldisplay
		equationstring = Display.Text
		solveforX = 1
		equationsender2("givenYfindX", "input Y", "eqnquad", "nextainttog", "Given Y Find X.")
	End Sub
	
	''' <summary>
	''' Same start as equationsender plus ainttog, which picks a variant of one equation name. It
	''' adds an '@' hint for the three date-based names, validates equationstring for givenYfindX,
	''' and logs usercurver after the prompt for the usercurve toggle.
	''' </summary>
	Sub equationsender2(ByVal equationname As Object, ByVal prompt As Object, ByVal startquad As Object, ByVal toggle As Object, ByVal title As Object)
		
		If eror Then Exit Sub
		
		If operation <> "" Then Exit Sub
		clear_Click(nosender, noargs)
		ENTER.Visible = True
		equation = equationname
		quad = startquad
		ainttog = toggle
		liste(title)
		
		If equationname = "daysbetweendates" Or equationname = "dayofweek" Or equationname = "bondprice" Then liste("Precede all dates with '@'.")
		
		' For givenYfindX the equation must be non-empty and begin with ':' after trimming. An
		' empty one stops before the prompt is shown, and a missing colon also clears the
		' calculator again.
		If equationname = "givenYfindX" Then
			liste(equationstring)
			If equationstring = "" Then
				liste("No equation in display.")
				Exit Sub
			End If
			If VB.Left(VB.Trim(equationstring), 1) <> ":" Then
				liste("-- Leading Colon Required --")
				clear_Click(nosender, noargs)
				Exit Sub
			End If
			liste("")
		End If
		
		Display.Text = prompt
		If ainttog = "usercurve" Then
			liste(usercurver)
			liste(" ")
		End If
	End Sub
	
	
	
	''' <summary>
	''' Logs today's ordinal day of the year with its English suffix and the days left until 1
	''' January next year. It needs no entry state and does not check the error flag.
	''' </summary>
	Private Sub JulianDates_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles JulianDates.Click
		
		Dim Today, DayOfYear As String
		
		Dim julian, Yester, tommso, Stillcome As String
		Dim currentyear As String
		
		Today = Now.Date
		currentyear = DatePart("yyyy", Today)
		Yester = DateSerial(currentyear - 1, 12, 31)
		tommso = DateSerial(currentyear + 1, 1, 1)
		' This counts days from 31 December of last year, so 1 January gives 1. DateDiff with "d"
		' counts whole days, so Today is taken without its time of day.
		Stillcome = DateDiff("d", Yester, Today)
		' julian is the last digit of the day count, and Option Strict Off lets Select compare
		' that text with the numbers below. Days ending in 11, 12 or 13 take "th": 21 gives
		' "21st", 112 "112th", 113 "113th".
		julian = VB.Right(Stillcome, 1)
		' DayOfYear counts from today to 1 January next year, so on 31 December it is 1 and the
		' singular "day" is logged.
		DayOfYear = DateDiff("d", Today, tommso)
		
		
		liste("It is " & currentyear & ". Today is the")
		Select Case julian
			Case 0
				liste("  " & Stillcome & "th day of the year.")
				
			Case 1
				If VB.Right(Stillcome, 2) = "11" Then
					liste("  " & Stillcome & "th day of the year.")
				Else
					liste("  " & Stillcome & "st day of the year.")
				End If
			Case 2
				If VB.Right(Stillcome, 2) = "12" Then
					liste("  " & Stillcome & "th day of the year.")
				Else
					liste("  " & Stillcome & "nd day of the year.")
				End If
			Case 3
				If VB.Right(Stillcome, 2) = "13" Then
					liste("  " & Stillcome & "th day of the year.")
				Else
					liste("  " & Stillcome & "rd day of the year.")
				End If
			Case Is > 3
				liste("  " & Stillcome & "th day of the year.")
		End Select
		If DayOfYear = 1 Then
			liste("  " & DayOfYear & " " & "day to come.")
		Else
			liste("  " & DayOfYear & " " & "days to come.")
		End If
		liste(" ")
		
	End Sub
	
	Private Sub PrimeNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrimeNumber.Click
		equationsender2("primenumber", "Enter Number", "SDT", "Date", "Prime Factorization")
	End Sub
	
	
	Private Sub DayOfWeek_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DayOfWeek.Click
		equationsender2("dayofweek", "Enter Date", "SDT", "Date", "Day of week from date:")
	End Sub
	
	Private Sub DateFromDays_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DateFromDays.Click
		equationsender2("daysbetweendates", "Enter Date", "SDT", "Date", "Date From # of Days:")
	End Sub
	
	Private Sub DaysBetweenDates_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DaysBetweenDates.Click
		equationsender2("daysbetweendates", "First Date", "SDT", "Days", "Days Between Dates:")
	End Sub
	
	''' <summary>
	''' These starters set Decimalplaces to "1" and run ChkCurrency_Click before equationsender2
	''' clears the calculator and begins the entry.
	''' </summary>
	Private Sub DecBalvSL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DecBalvSL.Click
		Decimalplaces.Text = "1"
		ChkCurrency_Click(nosender, noargs)
		equationsender2("depreciation", "Asset Cost", "cost", "decbalvsl", "Depreciation- DB vs. SL")
	End Sub
	
	Private Sub decliningbalance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles decliningbalance.Click
		Decimalplaces.Text = "1"
		ChkCurrency_Click(nosender, noargs)
		equationsender2("depreciation", "Asset Cost", "cost", "decliningbalance", "Depreciation-Declining Bal")
	End Sub
	
	Private Sub SumYearsDeprec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SumYearsDeprec.Click
		Decimalplaces.Text = "1"
		ChkCurrency_Click(nosender, noargs)
		equationsender2("depreciation", "Asset Cost", "cost", "sumyears", "Depreciation - Sum Years")
	End Sub
	
	Private Sub SLdepreciation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SLdepreciation.Click
		Decimalplaces.Text = "1"
		ChkCurrency_Click(nosender, noargs)
		equationsender2("depreciation", "Asset Cost", "cost", "SL", "Depreciation - Straight Line")
	End Sub
	
	Private Sub BondPrice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BondPrice.Click
		Decimalplaces.Text = "1"
		ChkCurrency_Click(nosender, noargs)
		equationsender2("bondprice", "Sttlmnt Date", "SDT", "cash", "Bond Price Calculation")
	End Sub
	
	
	Private Sub CashFlow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CashFlow.Click
		checkexpected = 5
		Decimalplaces.Text = "1"
		ChkCurrency_Click(nosender, noargs)
		equationsender2("cashflow", "Initial Entry", "CF0", "cash", "Net Present Value and IRR")
	End Sub
	
	''' <summary>
	''' Uses the equation in the display as a curve for numerical integration; an empty display
	''' shows "Error." and stops. The raw text is kept in equationholder, while usercurver and
	''' equationstring get finalfulldisplay after processequation. setmemory_Click runs first if the
	''' current memory slot is empty, and an empty processed curve stops before the entry starts.
	''' </summary>
	Private Sub UserCurve_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UserCurve.Click
		
		If Display.Text = "" Then
			Display.Text = "Error."
			liste("No equation in display.")
			Exit Sub
		End If
		
		loadmemequation()
		usercurver = Display.Text
		equationholder = Display.Text
		processequation(usercurver)
		equationstring = finalfulldisplay
		usercurver = equationstring
		
		If memory(memset) = "" Then setmemory_Click(nosender, noargs)
		
		If usercurver = "" Then Exit Sub
		
		
		equationsender2("numintegration", "X (lower limit)", "x1", "usercurve", "Area under User Curve")
		
	End Sub
	
	Private Sub parabola_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles parabola.Click
		equationsender2("numintegration", "input a", "P", "parabola", "Area under Parabola")
	End Sub
	
	Private Sub NormalCurve_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NormalCurve.Click
		equationsender2("numintegration", "input mean", "P", "normalcurve", "Area under Normal Curve")
	End Sub
	
	Private Sub InterestSingleValue2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InterestSingleValue2.Click
		equationsender2("interestsinglevalue", "init. principal", "P", "single", "Interest for single value")
	End Sub
	
	Private Sub PeriodSingleValue2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PeriodSingleValue2.Click
		equationsender("periodsinglevalue", "init. principal", "P", "Periods for single value")
	End Sub
	
	Private Sub interestannuities2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles interestannuities2.Click
		equationsender2("interestannuity", "withdrawal", "P", "present", "Annuity int. - present")
	End Sub
	
	Private Sub PVperiods2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PVperiods2.Click
		equationsender2("interestannuity", "withdrawal", "P", "pperiods", "Annuity pds. - present")
	End Sub
	
	Private Sub FVperiods2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FVperiods2.Click
		equationsender2("interestannuity", "deposit", "P", "fperiods", "Annuity pds. - future")
	End Sub
	
	Private Sub Intfutvalann2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Intfutvalann2.Click
		equationsender2("interestannuity", "deposit", "P", "future", "Annuity int. - future")
	End Sub
	
	Private Sub AnnuityFuture2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AnnuityFuture2.Click
		equationsender("annuityfuture", "deposit", "P", "Annuity - Future Value")
	End Sub
	
	Private Sub ReqPayment2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ReqPayment2.Click
		equationsender("annuitypayment", "Target Value", "P", "Annuity - Req. Deposit")
	End Sub
	
	Private Sub Apresvalue2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Apresvalue2.Click
		equationsender("apresvalue", "withdrawal", "P", "Annuity - Present Value")
	End Sub
	
	Private Sub MaxWithdrawal2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxWithdrawal2.Click
		equationsender("amaxwithdrawal", "Principal", "P", "Annuity - Max. Withdrawal")
	End Sub
	
	''' <summary>
	''' Starts grouped-statistic entry under equation "stddevgroup", with ainttog naming the
	''' statistic. meancount is saved in carrypast across clear_Click and restored, so stored groups
	''' survive the reset and are replayed, with meendata(i) as a value and meddata(i) as its
	''' population.
	''' </summary>
	Sub callenterstat(ByVal statistic As Object, ByVal title As Object)
		
		If eror Then Exit Sub
		If operation <> "" Then Exit Sub
		
		carrypast = meancount
		clear_Click(nosender, noargs)
		meancount = carrypast
		carrypast = 0
		ENTER.Visible = True
		equation = "stddevgroup"
		ainttog = statistic
		Display.Text = "value"
		quad = "p"
		meencount = 0
		firstnumber = "0"
		firstnumbersquared = 0
		KK = 0
		liste(title)
		liste("===================")
		liste("value    pop.:    Statistic")
		liste("----------------------------")
		
		' Running sums: meencount is the total population, firstnumber the sum of v*p kept as text
		' through Str, and firstnumbersquared the sum of v²·p. From these, meen is the mean,
		' meensqrd the RMS and nmusqrd N times the mean squared. For 2×3 and 4×1 this gives N 4,
		' sum 10, mean 2.5, squares 28, RMS √7 ≈ 2.646 and nmusqrd 25.
		For iii = 1 To meancount
			
			v = meendata(iii)
			p = meddata(iii)
			
			meencount = meencount + p
			
			liste(v & "   " & p)
			
			firstnumber = Str(firstnumber + (v * p))
			firstnumbersquared = firstnumbersquared + ((v ^ 2) * p)
			meen = Str(firstnumber / meencount)
			meensqrd = ((firstnumbersquared / meencount) ^ 0.5)
			meensqrd2 = meen ^ 2
			nmusqrd = meencount * meensqrd2
		Next iii
		
		showdata = 0
		lockout = 1
		
	End Sub
	
	Private Sub RMSgroup2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RMSgroup2.Click
		callenterstat("rmsgroup", "RMS (grouped values)")
	End Sub
	
	Private Sub mediangroup2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mediangroup2.Click
		callenterstat("mediangroup", "Median (grouped values)")
	End Sub
	
	Private Sub modegroup2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modegroup2.Click
		callenterstat("modegroup", "Mode (grouped values)")
	End Sub
	
	Private Sub Meangroup2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Meangroup2.Click
		callenterstat("meangroup", "Mean (grouped values)")
	End Sub
	
	Private Sub StdDevGroup2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StdDevGroup2.Click
		callenterstat("stddev", "Std Dev. (grouped values)")
	End Sub
	
	Private Sub VarianceGroup2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VarianceGroup2.Click
		callenterstat("variance", "Variance (grouped values)")
	End Sub
	
	Private Sub Line2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Line2.Click
		equationsender("line", "Input slope", "m", "Line calculation")
	End Sub
	
	Private Sub Plane2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Plane2.Click
		equationsender("plane", "Input slope 1", "m", "Plane calculation")
	End Sub
	
	''' <summary>
	''' Adds discounted flows onto NPV, which is not reset here. Xinput(j) is an amount repeated
	''' Yinput(j) times, and count numbers the periods straight across groups. With i = 0.1, Xinput
	''' 100,50 and Yinput 2,1, this adds 100/1.1 + 100/1.21 + 50/1.331 ≈ 90.91 + 82.64 + 37.57 =
	''' 211.12.
	''' </summary>
	Function calcNPV(ByVal jv, ByVal i)
		
		
		
		
		count = 0
		
		For j = 1 To jv
			For iii = 1 To Val(Yinput(j))
				count = count + 1
				
				' NPV is held as text and rebuilt through Val and Str at each step.
				NPV = Str(Val(NPV) + cashflowvalue(Val(Xinput(j)), count, i))
			Next iii
		Next j
		
		calcNPV = NPV
	End Function
	
	''' <summary>
	''' Discounts CFj back Nj periods at rate i given as a fraction: 100 at 0.1 over 2 periods gives
	''' 100 / 1.21 ≈ 82.64.
	''' </summary>
	Function cashflowvalue(ByVal CFj, ByVal Nj, ByVal i)
		cashflowvalue = CFj / ((1 + i) ^ Nj)
	End Function
End Class
