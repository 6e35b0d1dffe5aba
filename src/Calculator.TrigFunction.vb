' Applies the function named by the function button's caption to the displayed number and writes
' the result back, except in hex mode, where the button types the digit A. The six direct trig
' functions take degrees and convert them to radians first. The inverse and inverse hyperbolic
' functions are summed as power series until adding a term no longer changes the Double, and
' inverse trig results are turned from radians back into degrees. A history line with the input
' and result is then passed to liste, and the per-entry form state is reset. getLOG gives a
' base-10 logarithm as text.
Option Strict Off
Option Explicit On
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	
	Private Sub trigfunction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles trigfunction.Click
		
		' The body runs only while no error is pending. The resets after its End If run either
		' way, unless an Exit Sub leaves first.
		If eror = 0 Then
		
		If Not IsNumeric(Display.Text) And BASEset.Text <> "hex" Then Exit Sub
		
		' In hex the button is the digit A: it is appended after inputsupport, and nothing is
		' computed.
		If eror = 0 And BASEset.Text = "hex" Then
			inputsupport()
			Display.Text = Display.Text & "A"
			Exit Sub
		End If
		
		' Any base other than decimal ignores the button from here on.
		If BASEset.Text <> "dec" Then Exit Sub
		
		If eror <> 0 Then Exit Sub
		fixdecimal()
		response = 0
		' A zero from qualify rejects the input, and the same operationexecute and decimalcount
		' values as at the end of the method are set before leaving.
		response = qualify(Display.Text)
		If response = 0 Then
			Display.Text = "Re-enter."
			operationexecute = 1
			decimalcount = 0
			Exit Sub
		End If
		
		check100()
		
		' check100 can set goeror to 2, which stops here with the same end-of-operation flags.
		If goeror = 2 Then
			operationexecute = 1
			decimalcount = 0
			Exit Sub
		End If
		
		' runner keeps the input as typed, before any radian conversion, for the history line.
		runner = Display.Text
		
		'Converting degrees to radians:Trigonometric fucntions work in radians.
		If trigfunction.Text = "cos" Or trigfunction.Text = "sin" Or trigfunction.Text = "tan" Or trigfunction.Text = "cot" Or trigfunction.Text = "sec" Or trigfunction.Text = "csc" Then
			' Only these six take degrees, so 90 becomes 90·π/180 ≈ 1.5708 rad. degree adds ° to
			' the input in the history, and the other functions leave it empty.
			Display.Text = CStr(CDbl(Display.Text) * Math.PI / 180)
			degree = "°"
		End If
		
        Select Case trigfunction.Text
            Case "cos"
                ' With Option Strict Off, the text is converted to Double for Math.Cos, and the
                ' Double result is converted back to text.
                Display.Text = Math.Cos(Display.Text)
            Case "sin"
                Display.Text = Math.Sin(Display.Text)
            Case "tan"
                Display.Text = Math.Tan(Display.Text)
            Case "cos-1"
                ' The arcsin series u + (1/2)·u^3/3 + (1·3)/(2·4)·u^5/5 + ... is used here. The
                ' test is strict, so exactly ±1 is refused with this message.
                If Display.Text ^ 2 < 1 Then
                    u = Display.Text
                    triganswer = u
                    i = 3
                    v = 2
                    ' v starts at 2, which the first total u (|u| < 1) cannot equal, so at least
                    ' one term is added.
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        
                        ' The coefficient divides by even and multiplies by odd numbers below i.
                        ' For i = 5 this gives 1/4, then 3/4, then 3/8, then 3/8.
                        For j = i - 1 To 1 Step -1
                            If j / 2 = Int(j / 2) Then
                                nxtvariable = nxtvariable / j
                            Else
                                nxtvariable = nxtvariable * j
                            End If
                        Next 
                        
                        triganswer = triganswer + nxtvariable * (u ^ (i) / (i))
                        i = i + 2
                    Loop 
                    
                    Display.Text = Str(triganswer)
                    ' arccos is taken as 90° minus arcsin. For 0.5, arcsin is 30°, so the result
                    ' is 60°. CDbl reads the leading space Str puts before positive numbers.
                    Display.Text = CStr(90 - CDbl(Display.Text) * 180 / Math.PI)
                    
                    ' degback = 1 sends the result down the degree-formatting path after the
                    ' Select.
                    degback = 1
                Else
                    Display.Text = "value^2 > 1"
                    eror = 1
                    Exit Sub
                End If
            Case "sin-1"
                ' This uses the same series as cos-1, with the radian sum converted straight to
                ' degrees: 0.5 gives 0.5236 rad, which is 30°.
                If Display.Text ^ 2 < 1 Then
                    u = Display.Text
                    triganswer = u
                    i = 3
                    v = 2
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        
                        For j = i - 1 To 1 Step -1
                            If j / 2 = Int(j / 2) Then
                                nxtvariable = nxtvariable / j
                            Else
                                nxtvariable = nxtvariable * j
                            End If
                        Next 
                        
                        triganswer = triganswer + nxtvariable * (u ^ (i) / (i))
                        i = i + 2
                    Loop 
                    
                    Display.Text = Str(triganswer)
                    Display.Text = CStr(CDbl(Display.Text) * 180 / Math.PI)
                    
                    degback = 1
                Else
                    Display.Text = "value^2 > 1"
                    eror = 1
                    Exit Sub
                End If
            Case "tan-1"
                ' For a complex or polar number an exact ±1 is answered here as an exact ±45; a
                ' real ±1 runs through the half-angle series below.
                If Display.Text ^ 2 = 1 And (iACTIVE = 1 Or pACTIVE = 1) Then
                    ' Returning here means the history entry and the resets after the Select are
                    ' not reached.
                    Display.Text = CStr(45 * Math.Sign(CDbl(Display.Text)))
                    Exit Sub
                End If
                If Display.Text ^ 2 <= 1 Then
                    ' The series runs on the half angle, tan(a/2) = u / (1 + sqrt(1 + u^2)), which
                    ' stays below 0.42, so it converges quickly also near +-1.
                    u = Display.Text / (1 + Math.Sqrt(1 + Display.Text ^ 2))
                    triganswer = u
                    i = 3
                    k = 2
                    v = 2
                    ' The series is u - u^3/3 + u^5/5 - ...; an even k negates the term, so the
                    ' first added term (k = 2) is subtracted. For input 1, u = 0.41421, the sum is
                    ' π/8, and doubling gives 45°.
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        If k / 2 = Int(k / 2) Then nxtvariable = -1 * nxtvariable
                        triganswer = triganswer + nxtvariable * (u ^ i) / i
                        i = i + 2
                        k = k + 1
                    Loop 
                    
                    Display.Text = Str(triganswer)
                    Display.Text = CStr(2 * CDbl(Display.Text) * 180 / Math.PI)
                    degback = 1
                Else
                    ' For |u| > 1 this uses +-pi/2 - 1/u + 1/(3u^3) - ..., which converges in powers
                    ' of 1/u; the sign of u picks +-pi/2. It runs on the half angle as above, with u
                    ' standing for 1 / tan(b/2), b the angle of 1/u, and the result is doubled.
                    u = Display.Text * (1 + Math.Sqrt(1 + Display.Text ^ -2))
                    triganswer = Math.Sign(u) * Math.PI / 4
                    i = 1
                    k = 2
                    ' v = 0.5 differs from the ±π/4 start, so at least one term is added. With i =
                    ' 1 and k = 2, the first term is −1/u.
                    v = 0.5
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        If k / 2 = Int(k / 2) Then nxtvariable = -1 * nxtvariable
                        triganswer = triganswer + nxtvariable * (1 / (i * u ^ i))
                        i = i + 2
                        k = k + 1
                    Loop 
                    
                    Display.Text = Str(triganswer)
                    Display.Text = CStr(2 * CDbl(Display.Text) * 180 / Math.PI)
                    
                    degback = 1
                End If
            Case "sec"
                ' Reciprocals come from raising to −1, so sin 0 or tan 0 gives Infinity from 0^-1.
                Display.Text = CStr((Math.Cos(Display.Text) ^ -1))
            Case "csc"
                Display.Text = CStr((Math.Sin(Display.Text) ^ -1))
            Case "cot"
                Display.Text = CStr((Math.Tan(Display.Text) ^ -1))
            Case "cosh"
                ' Hyperbolic functions use the input as is, with no degree conversion. For 1, cosh
                ' = (e + 1/e)/2 ≈ 1.5431.
                Display.Text = CStr((Math.Exp((Display.Text)) + Math.Exp((-1 * Display.Text))) / 2)
            Case "sinh"
                Display.Text = CStr((Math.Exp((Display.Text)) - Math.Exp((-1 * Display.Text))) / 2)
            Case "tanh"
                Display.Text = CStr((Math.Exp((Display.Text)) - Math.Exp((-1 * Display.Text))) / (Math.Exp((Display.Text)) + Math.Exp((-1 * Display.Text))))
            Case "csh-1"
                ' The arccosh expansion is ln(2u) - 1/(4u^2) - 3/(32u^4) - ..., and it needs u > 1.
                If Display.Text > 1 Then
                    u = Display.Text
                    ' For 2, the sum runs 1.3863, 1.3238, 1.3179, 1.3171, ... toward 1.3170.
                    ' Because the test above is strict, 1 itself gets the error message.
                    triganswer = Math.Log(2 * u)
                    i = 2
                    v = 0.5
                    ' v = 0.5 cannot equal the start ln(2u), which is above ln 2 ≈ 0.69 here, so
                    ' the loop runs at least once.
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        
                        ' Looping from i rather than i − 1 gives 1/2 for i = 2 and 3/8 for i = 4,
                        ' which makes the terms 1/(4u^2) and 3/(32u^4).
                        For j = i To 1 Step -1
                            If j / 2 = Int(j / 2) Then
                                nxtvariable = nxtvariable / j
                            Else
                                nxtvariable = nxtvariable * j
                            End If
                        Next 
                        
                        triganswer = triganswer - nxtvariable * (1 / (i * u ^ i))
                        i = i + 2
                    Loop 
                    
                    Display.Text = Str(triganswer)
                Else
                    Display.Text = "value^2 < 1"
                    eror = 1
                    Exit Sub
                End If
            Case "snh-1"
                ' Exactly ±1 falls in neither series branch below, so it is refused.
                If Display.Text ^ 2 = 1 Then
                    Display.Text = "value^2 = 1"
                    eror = 1
                    Exit Sub
                End If
                ' The series is u − (1/2)u^3/3 + (3/8)u^5/5 − ...: the arcsin coefficients, with k
                ' negating every other term starting with the first one added.
                If Display.Text ^ 2 < 1 Then
                    u = Display.Text
                    triganswer = u
                    i = 3
                    k = 2
                    v = 2
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        
                        For j = i - 1 To 1 Step -1
                            If j / 2 = Int(j / 2) Then
                                nxtvariable = nxtvariable / j
                            Else
                                nxtvariable = nxtvariable * j
                            End If
                        Next 
                        
                        If k / 2 = Int(k / 2) Then nxtvariable = -1 * nxtvariable
                        triganswer = triganswer + nxtvariable * (u ^ (i) / (i))
                        i = i + 2
                        k = k + 1
                    Loop 
                    
                    Display.Text = Str(triganswer)
                    
                Else
                    ' For large |u| the expansion is ln(2u) + 1/(4u^2) - 3/(32u^4). Here k starts
                    ' at 3, so the first correction is added. It runs on |u|, and the sign is put
                    ' back after: arcsinh is odd.
                    u = Math.Abs(CDbl(Display.Text))
                    triganswer = Math.Log(2 * u)
                    i = 2
                    k = 3
                    v = 0.5
                    Do Until v = triganswer
                        v = triganswer
                        nxtvariable = 1
                        
                        For j = i To 1 Step -1
                            If j / 2 = Int(j / 2) Then
                                nxtvariable = nxtvariable / j
                            Else
                                nxtvariable = nxtvariable * j
                            End If
                        Next 
                        
                        If k / 2 = Int(k / 2) Then nxtvariable = -1 * nxtvariable
                        triganswer = triganswer + nxtvariable * (1 / (i * u ^ i))
                        i = i + 2
                        k = k + 1
                    Loop 
                    
                    Display.Text = Str(Math.Sign(CDbl(Display.Text)) * triganswer)
                End If
            Case "tnh-1"
                ' artanh is summed as u + u^3/3 + u^5/5 + ... with all terms positive. The total
                ' starts at 0 and i at 1, so the first pass adds u. For 0.5 the sum approaches
                ' 0.5493.
                If Display.Text ^ 2 < 1 Then
                    triganswer = 0
                    u = Display.Text
                    i = 1
                    v = 2
                    Do Until v = triganswer
                        v = triganswer
                        triganswer = triganswer + u ^ (i) / (i)
                        i = i + 2
                    Loop 
                    
                    Display.Text = Str(triganswer)
                Else
                    Display.Text = "value^2 > 1"
                    eror = 1
                    Exit Sub
                End If
        End Select
		
        ' Direct and hyperbolic results go through processnumber and come back in stump. Inverse
        ' trig results are formatted by dpforrunner into runnervalue and get a ° sign.
        If degback = 0 Then
            processnumber(Display.Text)
            runner2 = stump
        Else
            dpforrunner(Display.Text)
            ' Magnitudes above 100000 and below 1E+15, or between 0 and 0.001, go through
            ' formator, whose text is read from savver. Zero and other values are used as they
            ' are.
            If (Math.Abs(CDbl(runnervalue)) > 100000 And Math.Abs(CDbl(runnervalue)) < 1.0E+15) Or (Math.Abs(CDbl(runnervalue)) > 0 And Math.Abs(CDbl(runnervalue)) < 0.001) Then
                formator(runnervalue)
                runner2 = savver & "°"
            Else
                runner2 = runnervalue & "°"
            End If
            ' degback is cleared so the next call takes the processnumber path unless an inverse
            ' trig case sets it again.
            degback = 0
        End If
		
		' A history entry is written only while rgon is 0. It holds operation, the function name,
		' the input with its degree mark and the result in brackets. konstanttrap adds a K prefix,
		' and memread adds the memory slot from memset.
		If rgon = 0 Then
			If konstanttrap = 0 Then
				If memread = 0 Then
					liste(operation & trigfunction.Text & " " & runner & degree & "   (= " & runner2 & ")")
				Else
					memred = "  (m" & Str(memset) & ")"
					liste(operation & trigfunction.Text & " " & runner & degree & memred & "   (= " & runner2 & ")")
				End If
			Else
				liste("K" & operation & trigfunction.Text & " " & runner & degree & "   (= " & runner2 & ")")
			End If
			
			' A non-empty store is put back as the button's caption, then cleared.
			If store <> "" Then trigfunction.Text = store
			store = ""
			preprint = 1
		End If
		
		End If
		
		' These resets run after any completed path, including when eror was already set on entry.
		' The error exits inside the Select leave before them.
		pii = 0
		operationexecute = 1
		decimalcount = 0
		digitcount = 1
		degree = ""
		runner = ""
		runner2 = ""
		memread = 0
		memred = ""
		
		' expbox is called only for real decimal entries, with neither iACTIVE nor pACTIVE set.
		If BASEset.Text = "dec" Then If iACTIVE = 0 And pACTIVE = 0 Then expbox()
		
		equal.Focus()
		
	End Sub
	
	''' <summary>
	''' Computes a base-10 logarithm by change of base, ln x / ln 10, returned as text in an Object,
	''' so 1000 gives about 3. Math.Log gives negative infinity for 0 and NaN for negative input.
	''' </summary>
	Public Function getLOG(ByVal DT As Object) As Object
		getLOG = CStr(Math.Log(CDbl(DT)) / Math.Log(10))
	End Function
End Class
