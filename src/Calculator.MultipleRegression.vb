' Handles two-variable linear regression for a form-based calculator: entering data points,
' fitting the model, and evaluating fitted lines, plus loading tapes, stepping through constants
' and stepping through memory slots. multipleregression_Click is driven by its own button caption
' (X1, then X2, then Y) and collects triples into X1input, X2input and Y2input. After each
' completed Y, once at least three points exist, it refits b1, b2, a2, the standard error and the
' coefficient of determination. regressionMultiple later uses those fitted values to compute Y
' from an entered X1 and X2, alternating on the shared note field. regression2 does the same for a
' single X with a and b. Tape loaders open file number 2, and loadtapeguts reads from it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Passed as the event arguments when multipleregression_Click calls mean_Click directly; it is
    ''' never assigned here, so it stays Nothing.
    ''' </summary>
    Dim noargs As Object

    ''' <summary>
    ''' Lazily creates the form when no instance exists or the previous one was disposed, so callers
    ''' always receive a live form.
    ''' </summary>
    Public Shared Property DefInstance() As Calculator
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is true only while the constructor runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Calculator()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Calculator)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Gaussian density: 2.506628274631 is the square root of 2π. For example, mean 0, stddev 1, x
    ''' 0 gives 1/2.5066 ≈ 0.3989. A zero stddev returns 1 instead of dividing by zero.
    ''' </summary>
    Function normalcurvevalue(ByVal mean As Object, ByVal stddev As Object, ByVal x As Object) As Object
        If stddev <> 0 Then
            normalcurvevalue = 1 / (stddev * 2.506628274631) * Math.Exp(-1 / (2 * stddev ^ 2) * (x - mean) ^ 2)
        Else
            normalcurvevalue = 1
        End If
    End Function

    ''' <summary>
    ''' Each call either stores X1 or, on the next call, evaluates Y = a2 + b1·X1 + b2·X2 using
    ''' coefficients left by multipleregression_Click. The note field records which step comes next.
    ''' A prompt still showing on the display just repeats the prompt and leaves.
    ''' </summary>
    Sub regressionMultiple()
        'continues a X1  ^ key sequence for first point plotted
        'continues a X2 ^ key sequence for second point plotted; also results in Y

        If Display.Text = "input X1" Or Display.Text = "input X2" Or Display.Text = "input Y" Or Display.Text = "Select X1." Then
            Display.Text = "Select X1."
            note = "Select X1."
            Exit Sub
        End If

        If Display.Text = "Select X2." Then
            Display.Text = "Select X2."
            note = "Select X2."
            Exit Sub
        End If

        ' Non-numeric text makes CDbl fail and jumps to L0. A magnitude at or below 1e-100 also
        ' sets the error state.
        On Error GoTo L0
        If Math.Abs(CDbl(Display.Text)) <= 1.0E-100 Then
            Display.Text = "Error"
            ebox.Visible = CBool("false")
            eror = 1
        End If
        On Error GoTo 0

        response = 0
        ' qualify returning 0 rejects the entry; the display asks for it again and the stored
        ' state is left unchanged.
        response = qualify(Display.Text)
        If response = 0 Then
            Display.Text = "Re-enter."
            operationexecute = 1
            decimalcount = 0

            Exit Sub
        End If

        check100()

        If goeror = 2 Then  'X^-1 error
            operationexecute = 1
            decimalcount = 0
            Exit Sub
        End If

        ' X1 was stored on the previous call. For example, with a2=1, b1=2, b2=3, X1=4 and X2=5,
        ' the result is y = 1+8+15 = 24.
        If note = "Select X2." Then

            y = a2 + b1 * X1 + b2 * CDbl(Display.Text)

            ' processnumber leaves its formatted text in stump, so X1's text is copied to runner2
            ' before stump is overwritten by X2 and then Y.
            processnumber(Str(X1))
            runner2 = stump

            processnumber(Display.Text)
            liste("X1=" & runner2 & ", X2=" & stump)

            processnumber(Str(y))
            liste("  Y= " & stump)

            operationexecute = 1
            functionsupport()

        End If

        ' The X2 branch above does not change note, so a single call runs only one of these two
        ' branches.
        If note = "Select X1." Then
            X1 = CDbl(Display.Text)

            operationexecute = 1
            functionsupport()
        End If

        ' Toggles the expected input, so X1 and X2 entries alternate.
        If note = "Select X1." Then
            Display.Text = "Select X2."
            note = "Select X2."
        Else
            Display.Text = "Select X1."
            note = "Select X1."
        End If

        Exit Sub

L0:
        Display.Text = "Error"
        ebox.Visible = CBool("false")
        eror = 1
    End Sub
    ''' <summary>
    ''' Evaluates the single-variable fit y = a + b·X for the displayed X. It lists the pair, plots
    ''' it, and prompts for the next X.
    ''' </summary>
    Private Sub regression2()
        'continues a ENTER F5 key sequence
        ' An empty display is taken as X = 0.
        If Display.Text = "" Then Display.Text = "0" : GoTo rescue

        If Display.Text = "input X" Or Display.Text = "input Y" Or Display.Text = "Select X." Then

            Display.Text = "Select X."
            Exit Sub

        End If


        response = 0
        response = qualify(Display.Text)
        If response = 0 Then

            Display.Text = "Re-enter."
            operationexecute = 1

            Exit Sub

        End If


        check100()

        If goeror = 2 Then  'X^-1 error
            operationexecute = 1

            Exit Sub

        End If

rescue:
        y = a + b * CDbl(Display.Text)

        processnumber(Str(y))
        liste("X= " & Display.Text & ":  Y= " & stump)


        ' The Y passed to placePOINT is the formatted text in stump converted back, so it is
        ' plotted with the same rounding as the listed value.
        placePOINT(CDbl(Display.Text), CDbl(stump))
        Display.Text = "Select X."
        operationexecute = 1

        functionsupport()
    End Sub

    ''' <summary>
    ''' Steps the constant selector backwards through an eleven-name cycle: pi, randL, rand, R2, R,
    ''' h, k, G, mol, c, e, then pi again. Any text outside the cycle resets to pi.
    ''' </summary>
    Private Sub cnstntreverse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnstntreverse.Click
        Dim press As String

        If eror <> 0 Then
            Exit Sub
        End If

        fixdecimal()

        press = constants_Renamed.Text

        If press = "pi" Then
            constants_Renamed.Text = "randL"
        ElseIf press = "randL" Then
            constants_Renamed.Text = "rand"
        ElseIf press = "e" Then
            constants_Renamed.Text = "pi"
        ElseIf press = "c" Then
            constants_Renamed.Text = "e"
        ElseIf press = "mol" Then
            constants_Renamed.Text = "c"
        ElseIf press = "G" Then
            constants_Renamed.Text = "mol"
        ElseIf press = "k" Then
            constants_Renamed.Text = "G"
        ElseIf press = "h" Then
            constants_Renamed.Text = "k"
        ElseIf press = "R" Then
            constants_Renamed.Text = "h"
        ElseIf press = "R2" Then
            constants_Renamed.Text = "R"
        ElseIf press = "rand" Then
            constants_Renamed.Text = "R2"
        Else
            constants_Renamed.Text = "pi"
        End If

        ' constantshold keeps the chosen name once the label changes.
        constantshold = constants_Renamed.Text
        Me.equal.Focus()

    End Sub


    ''' <summary>
    ''' Opening this menu loads the default tape through the same path as clicking it.
    ''' </summary>
    Public Sub loadtape_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles loadtape.Popup
        Dim eventSenders As Object = eventSender
        loadtape_Click(eventSenders, eventArgs)
    End Sub

    Private Sub ReloadOthertape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReloadOthertape.Click
        Dim otherlist As String

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            ' Scans the chosen path from its end for the last "e" and keeps the characters after
            ' it as the label. For example, "...tape7.txt" gives "7.txt". If there is no "e",
            ' otherlist stays unset. Setting iii to 1 followed by the decrement ends the loop.
            Dim i As Short = VB.Len(OpenFileDialog1.FileName)
            iii = i
            Do While iii >= 1
                If Mid(OpenFileDialog1.FileName, iii, 1) = "e" Then
                    otherlist = VB.Right(OpenFileDialog1.FileName, i - iii)
                    iii = 1
                End If
                iii = iii - 1
            Loop


            liste("Tape from ...")
            liste(otherlist)
            liste("''''''''''''''''''''''''''")

            On Error GoTo L0
            ' File number 2 is the channel that loadtapeguts reads. A failed open shows "No tape
            ' saved".
            FileOpen(2, OpenFileDialog1.FileName, OpenMode.Input)
            On Error GoTo 0

            loadtapeguts()
        End If

        Me.equal.Focus()
        ' FileClose with no arguments closes every open file number, including channel 2.
        FileClose()
        Exit Sub


L0:
        Display.Text = "No tape saved"
    End Sub
    Sub loadtape_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles loadtape.Click
        On Error GoTo L0
        ' The default tape is tapelist.txt under spath.
        FileOpen(2, spath & "tapelist.txt", OpenMode.Input)
        On Error GoTo 0

        loadtapeguts()


        Me.equal.Focus()
        FileClose()
        Exit Sub


L0:
        Display.Text = "No tape saved"
    End Sub
    ''' <summary>
    ''' Reads channel 2 field by field with Input until end of file and lists each field. Semicolons
    ''' are shown as commas. Two trailing lines mark the end of the tape, and any read error shows
    ''' "Bad data file".
    ''' </summary>
    Sub loadtapeguts()
        Dim runner As String


        On Error GoTo L0
        Do While Not EOF(2)
            Input(2, runner)
            If findpos2(runner, ";") <> 0 Then
                runner = replacechar(runner, ";", ",")
            End If
            liste(runner)

        Loop
        liste(" **  **")
        liste(" ")
        On Error GoTo 0

        Exit Sub
L0:
        Display.Text = "Bad data file"

    End Sub


    ''' <summary>
    ''' Moves the active memory slot down by one, wrapping from 0 to 9. It then recolors and refills
    ''' the Mem list with that slot's value, showing "Cur" slots as raw text.
    ''' </summary>
    Private Sub memdown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles memdown.Click

        If eror = 0 Then

            Select Case memset
                Case 0
                    lblMemory.Text = "Memory - 9"
                    memset = 9
                Case 1
                    lblMemory.Text = "Memory - 0"
                    memset = 0
                Case 2
                    lblMemory.Text = "Memory - 1"
                    memset = 1
                Case 3
                    lblMemory.Text = "Memory - 2"
                    memset = 2
                Case 4
                    lblMemory.Text = "Memory - 3"
                    memset = 3
                Case 5
                    lblMemory.Text = "Memory - 4"
                    memset = 4
                Case 6
                    lblMemory.Text = "Memory - 5"
                    memset = 5
                Case 7
                    lblMemory.Text = "Memory - 6"
                    memset = 6
                Case 8
                    lblMemory.Text = "Memory - 7"
                    memset = 7
                Case 9
                    lblMemory.Text = "Memory - 8"
                    memset = 8
            End Select

            Mem.Items.Clear()
            memcolorset(memcolor(memset))

            If memcolor(memset) = "Cur" Then
                Mem.Items.Add("  " & memory(memset))
            Else
                Mem.Items.Add("  " & Format(memory(memset), ""))
            End If

        End If

        Me.equal.Focus()

    End Sub
    ''' <summary>
    ''' The button caption acts as a state machine. "Mreg" starts a session and prints headings,
    ''' then each press stores the displayed value as X1, X2 or Y for point n. After each Y, with at
    ''' least three points, the fit is recomputed over all points and listed.
    ''' </summary>
    Private Sub multipleregression_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles multipleregression.Click
        Dim b1name, b2name, aname2, stderr2, multcoefdeterm2 As String

        '  linear regression for Y on one or more X's
        If eror = 0 Then
            ' Runs only in decimal base.
            If BASEset.Text <> "dec" Then Exit Sub
            If scrll <> 0 Then
                scrll = 7
                mean_Click(nosender, noargs)
            End If

            ' When the point count reaches the array capacity, the capacity doubles and ReDim
            ' Preserve keeps the entered points.
            If bloat = n Then
                bloat = bloat * 2
                ReDim Preserve X1input(bloat), X2input(bloat), Y2input(bloat)
            End If

            fixdecimal()

            If Display.Text <> "" Then

                If Display.Text = "input X1" Or Display.Text = "input X2" Or Display.Text = "input Y" Then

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

                check100()

                If goeror = 2 Then  'X^-1 error
                    operationexecute = 1
                    decimalcount = 0
                    Exit Sub

                End If

            End If


            rgon = 1
            operation = "Mreg"

            If multipleregression.Text = "Mreg" Then
                clearcolor()

                multipleregression.BackColor = System.Drawing.Color.LightSkyBlue
                multipleregression.Text = "X1"
                labelcmd.BackColor = System.Drawing.Color.LightSkyBlue
                labelcmd.Text = "line"

                nn = 0
                nudge = 0
                Display.Text = "input X1"

                liste("Multiple Regression")
                liste("===============")
                liste("n     X1     X2     Y")
                liste("-----------------------")

                ' For a replayed session, the stored points are listed again, and nn is set to
                ' three values per point so numbering continues after them.
                If replay2 = 1 Then
                    For j = 1 To n2
                        liste(j & ".  " & X1input(j) & "  " & X2input(j) & "  " & money(Y2input(j)))
                    Next
                    nn = n2 * 3
                    replay2 = 0
                End If

                Exit Sub

            End If

            ' nn counts single values entered, three per point. For example, nn values 0, 1 and 2
            ' give n=1, and nn=3 gives n=2. The arrays are 1-based.
            n = (1 + Int(nn / 3))
            n2 = n
            nn = nn + 1

            inputsupport()

            Select Case multipleregression.Text


                Case "X1"
                    X1input(n) = Display.Text
                    multipleregression.Text = "X2"
                    goregression = 0
                    Display.Text = "input X2"
                    operationexecute = 1
                    decimalcount = 0

                Case "X2"
                    X2input(n) = Display.Text
                    multipleregression.Text = "Y"
                    goregression = 0
                    Display.Text = "input Y"
                    operationexecute = 1
                    decimalcount = 0


                Case "Y"

                    Y2input(n) = Display.Text
                    multipleregression.Text = "X1"
                    goregression = 1
                    Display.Text = "input X1"
                    operationexecute = 1
                    decimalcount = 0
                    If nudge = 1 Then rw = rw - 4

                    liste(n & ".  " & X1input(n) & "  " & X2input(n) & "  " & money(Y2input(n)))

            End Select

            ' With fewer than three points the two-predictor fit is underdetermined, so nothing is
            ' computed.
            If n >= 3 And goregression = 1 Then

                sumX1val = 0
                sumX2val = 0
                sumY2val = 0
                sumY2sqrd = 0
                sumX1sqrd = 0
                sumX2sqrd = 0
                sumX1timesY = 0
                sumX2timesY = 0
                sumX1timesX2 = 0
                stderr = 0

                For i = 1 To n

                    sumX1val = sumX1val + CDbl(X1input(i))
                    sumX2val = sumX2val + CDbl(X2input(i))
                    sumY2val = sumY2val + CDbl(Y2input(i))

                    sumY2sqrd = sumY2sqrd + CDbl(Y2input(i)) ^ 2
                    sumX1sqrd = sumX1sqrd + CDbl(X1input(i)) ^ 2
                    sumX2sqrd = sumX2sqrd + CDbl(X2input(i)) ^ 2

                    sumX1timesY = sumX1timesY + CDbl(X1input(i)) * CDbl(Y2input(i))
                    sumX2timesY = sumX2timesY + CDbl(X2input(i)) * CDbl(Y2input(i))
                    sumX1timesX2 = sumX1timesX2 + CDbl(X1input(i)) * CDbl(X2input(i))

                Next i

                x1bar = sumX1val / n
                x2bar = sumX2val / n
                y2bar = sumY2val / n

                ' Turns raw sums into centered sums, such as Sxx = Σx² − n·x̄². For example, X1 =
                ' 1, 2, 3 gives 14 − 3·4 = 2.
                sumY2sqrd = sumY2sqrd - n * (y2bar) ^ 2
                sumX1sqrd = sumX1sqrd - n * (x1bar) ^ 2
                sumX2sqrd = sumX2sqrd - n * (x2bar) ^ 2
                sumX1timesY = sumX1timesY - n * x1bar * y2bar
                sumX2timesY = sumX2timesY - n * x2bar * y2bar
                sumX1timesX2 = sumX1timesX2 - n * x1bar * x2bar


                ' Solves the two normal equations by elimination. A zero determinant means X1 and
                ' X2 are collinear, or one is constant, and the coefficients keep their previous
                ' values. A nonzero determinant also implies sumX1sqrd is nonzero. For example,
                ' the points (0,0,1), (1,0,3) and (0,1,4) give b2=3, b1=2 and a2=1.
                If (sumX1timesX2 ^ 2 - sumX1sqrd * sumX2sqrd) <> 0 Then
                    b2 = (sumX1timesY * sumX1timesX2 - sumX1sqrd * sumX2timesY) / (sumX1timesX2 ^ 2 - sumX1sqrd * sumX2sqrd)
                    b1 = (sumX1timesY - b2 * sumX1timesX2) / (sumX1sqrd)
                    a2 = y2bar - b1 * x1bar - b2 * x2bar

                End If

                ' The residual sum of squares, Syy − b1·S1y − b2·S2y, is divided by n−3 degrees of
                ' freedom, so four points are needed. At n=3 the value reset above stays 0. Abs
                ' keeps the square-root argument nonnegative.
                If n >= 4 Then
                    stderr = Math.Abs(sumY2sqrd - b1 * sumX1timesY - b2 * sumX2timesY) / (n - 3)
                    stderr = stderr ^ 0.5
                End If

                ' The share of Y's centered variation explained by the fit; it reports 0 when
                ' every Y is equal. In the example above it is (2/3 + 4)/(14/3) = 1.
                If sumY2sqrd <> 0 Then

                    MulCoefDeterm = (b1 * sumX1timesY + b2 * sumX2timesY) / (sumY2sqrd)

                Else
                    MulCoefDeterm = 0
                End If


                processnumber(Str(b1))
                b1name = stump

                processnumber(Str(b2))
                b2name = stump

                liste(" m1=" & b1name & " m2=" & b2name)
                ' Once set, each later completed Y press subtracts 4 from rw.
                nudge = 1

                processnumber(Str(a2))
                aname2 = stump

                processnumber(Str(stderr))
                stderr2 = stump

                liste(" b=" & aname2 & " std.er.=" & stderr2)

                processnumber(Str(MulCoefDeterm))
                multcoefdeterm2 = stump

                liste(" mult.coef.determ.=" & multcoefdeterm2)

                liste("")

            End If

        End If

        ' Reasserted on every exit that reaches here, including when eror is set.
        operation = "Mreg"
        Me.equal.Focus()

    End Sub
End Class
