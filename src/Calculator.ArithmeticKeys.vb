' Handles the calculator form's arithmetic keys. Divide, times and minus share one pattern:
' convert time input if needed, run any pending mean result, then either route through director in
' running-total mode or call applyoperation. Square root and reciprocal work only in decimal base
' and act on the display at once. They check it with qualify and check100, write the result back
' to Display and log a line through liste unless rgon is set. Each key handler skips its work
' while eror is nonzero, and all of them share form fields such as operation, operationexecute,
' decimalcount and memread.
Imports System.Math

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets opp to 4; minus uses 2 and times uses 3, and apart from that and the operator character
    ''' recorded, the three operator handlers are identical.
    ''' </summary>
    Private Sub divide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles divide.Click
        If eror = 0 Then
            ' In time base, unless TIMlock is set, the display is converted with hmstosecs before
            ' the operator is applied.
            If BASEset.Text = "TIM" And TIMlock = 0 Then
                hmstosecs()
            End If
            If operation = "i" Then Exit Sub
            opp = 4
            ' A nonzero scrll in decimal base is forced to -1 and the mean handler runs first, so
            ' the operator then acts on whatever that leaves in the display.
            If scrll <> 0 And BASEset.Text = "dec" Then
                scrll = -1
                mean_Click(mean, New System.EventArgs())
            End If
            ' In running-total mode the key goes through director and records the operator.
            ' directed is cleared again afterwards, so later presses take this path as well and
            ' not applyoperation.
            If directed = 0 And runningtotal = 1 Then
                director()
                operation = "/"
                directed = 0
            Else
                applyoperation()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Selecting any entry empties the whole memory list.
    ''' </summary>
    Private Sub Mem_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mem.SelectedIndexChanged
        Mem.Items.Clear()
    End Sub
    Private Sub squareroot_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles squareroot.Click
        Dim ua As String
        If eror = 0 Then
            ' Only decimal base is handled; in other bases the key does nothing.
            If BASEset.Text <> "dec" Then Exit Sub
            fixdecimal()
            If operation = "i" Then Exit Sub
            ' Refuses a value while iLOCK or pLOCK is nonzero; the negative branch below sets
            ' iLOCK, so a second root press on that result stops here.
            If iLOCK = 0 And pLOCK = 0 Then
            Else
                Exit Sub
            End If
            If scrll <> 0 Then
                scrll = -1
                mean_Click(mean, New System.EventArgs())
            End If

            response = 0
            response = qualify(Display.Text)
            ' A zero from qualify shows "Re-enter." and sets operationexecute and decimalcount as
            ' after a finished operation.
            If response = 0 Then
                Display.Text = "Re-enter." : operationexecute = 1 : decimalcount = 0 : Exit Sub
            End If
            check100()
            ' When check100 leaves goeror at 2, nothing is computed and only the entry state is
            ' reset.
            If goeror = 2 Then
                operationexecute = 1 : decimalcount = 0
            Else
                pii = 0
                If runningtotal = 1 Then
                    oppar = 0
                Else
                    oppar = 2
                End If
                ' runner keeps the operand text for the log line before Display is overwritten.
                runner = Display.Text
                ' Display.Text is compared and converted as a Double. For a negative operand such
                ' as -9, Sqrt(9) = 3 is shown as "0i3", iACTIVE and iLOCK are set, and runner2
                ' comes from processcomplex.
                If Display.Text < 0.0 Then
                    Display.Text = System.Math.Sqrt(Abs(CDbl(Display.Text)))
                    Display.Text = "0i" & Display.Text
                    iACTIVE = 1
                    iLOCK = 1
                    runner2 = (processcomplex(Display.Text))
                Else
                    ' For example, "4" becomes "2"; runner2 is then read from stump after
                    ' processnumber has run.
                    Display.Text = System.Math.Sqrt(Display.Text)
                    processnumber(Display.Text)
                    runner2 = stump
                End If
                ' The log line is operation, the marker "q", the operand and the result. After a
                ' memory read the slot is added, so memset 3 gives "(m 3)" because Str pads
                ' positive numbers with a leading space. With konstanttrap set, the line is
                ' prefixed "K" and gets no memory tag.
                If rgon = 0 Then
                    If konstanttrap = 0 Then
                        If memread = 0 Then
                            liste(operation & "q  " & runner & "   (= " & runner2 & ")")
                        Else
                            memred = "  (m" & Str(memset) & ")"
                            liste(operation & "q  " & runner & memred & "   (= " & runner2 & ")")
                        End If
                    Else
                        liste("K" & operation & "q  " & runner & "   (= " & runner2 & ")")
                    End If
                    ' preprint is set only when a line was actually logged.
                    preprint = 1
                End If

                operationexecute = 1
                decimalcount = 0
                digitcount = 1
                memread = 0 : memred = ""
                equalsign = 1
                ' expbox runs only for a plain real result, not while a complex or polar flag is
                ' active.
                If BASEset.Text = "dec" Then If iACTIVE = 0 And pACTIVE = 0 Then expbox()
                equal.Focus()
            End If
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Forms the reciprocal of the display in decimal base. With pACTIVE set, the value goes
    ''' through POLtoREC before the division and through RECtoPOL after it.
    ''' </summary>
    Private Sub inverse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles inverse.Click
        'reciprocate
        Dim a As Double
        If eror = 0 Then
            If BASEset.Text <> "dec" Then Exit Sub
            fixdecimal()
            If operation = "i" Then Exit Sub
            If scrll <> 0 Then
                scrll = -1
                mean_Click(mean, New System.EventArgs())
            End If

            response = 0
            response = qualify(Display.Text)
            If response = 0 Then
                Display.Text = "Re-enter." : operationexecute = 1 : decimalcount = 0
                Exit Sub
            Else
                check100()
                If goeror = 2 Then
                    operationexecute = 1 : decimalcount = 0
                    Exit Sub
                Else
                    pii = 0
                    If runningtotal = 1 Then
                        oppar = 0
                    Else
                        oppar = 2
                    End If
                    ' The zero check covers only real values. A zero shows "Div. by Zero.", hides
                    ' ebox (the string "false" converts to False) and sets eror, so later key
                    ' presses are ignored until eror is cleared. a is loaded only on this path and
                    ' is used below only for real values.
                    If iACTIVE = 0 And pACTIVE = 0 Then
                        If Display.Text = 0.0 Then
                            Display.Text = "Div. by Zero." : ebox.Visible = "false" : eror = 1
                            Exit Sub
                        Else
                            a = Display.Text
                        End If
                    End If
                    runner = Display.Text
                    Select Case BASEset.Text
                        Case "hex"
                        Case "bin"
                        Case "oct"
                        Case "dec"
                            If iACTIVE = 1 Or pACTIVE = 1 Then
                                If iACTIVE = 1 Then
                                    ' The complex reciprocal is computed by complexFUNCTION with
                                    ' "1i0" as the first operand.
                                    runner2 = complexFUNCTION("1i0", Display.Text, 4)
                                Else
                                    Dim rept As String
                                    Dim azt As String
                                    rept = POLtoREC(Display.Text)
                                    runner2 = complexFUNCTION("1i0", rept, 4)
                                    ' runner is saved in azt and restored after the conversions,
                                    ' so the logged operand stays the value from before them.
                                    azt = runner
                                    runner2 = RECtoPOL(runner2)
                                    runner = azt
                                End If
                                Display.Text = runner2
                                runner2 = (processcomplex(runner2))
                            Else
                                ' For example, a display of 4 becomes 0.25.
                                Display.Text = 1 / a
                                processnumber(Display.Text)
                                runner2 = stump
                            End If
                    End Select
                End If

                If rgon = 0 Then
                    If konstanttrap = 0 Then
                        If memread = 0 Then
                            ' Uses the same log format as square root, with the marker "v".
                            liste(operation & "v  " & runner & "   (= " & runner2 & ")")
                        Else
                            memred = "  (m" & Str(memset) & ")"
                            liste(operation & "v  " & runner & memred & "   (= " & runner2 & ")")
                        End If
                    Else
                        liste("K" & operation & "v  " & runner & "   (= " & runner2 & ")")
                    End If
                    preprint = 1
                End If
                equalsign = 1
                If BASEset.Text = "dec" Then If iACTIVE = 0 And pACTIVE = 0 Then expbox()

                operationexecute = 1
                decimalcount = 0
                digitcount = 1
                memread = 0
                memred = ""
            End If
        End If
        ' Runs even when eror is set, so focus always returns to the equals button.
        equal.Focus()

    End Sub

    ''' <summary>
    ''' Works like divide, with opp 2 and the operator "-".
    ''' </summary>
    Private Sub minus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles minus.Click
        If eror = 0 Then
            If BASEset.Text = "TIM" And TIMlock = 0 Then
                hmstosecs()
            End If
            If operation = "i" Then Exit Sub
            opp = 2
            If scrll <> 0 And BASEset.Text = "dec" Then
                scrll = -1
                mean_Click(mean, New System.EventArgs())
            End If
            If directed = 0 And runningtotal = 1 Then
                director()
                operation = "-"
                directed = 0
            Else
                applyoperation()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Forwards the popup to the click handler, so both events show the same dialog.
    ''' </summary>
    Public Sub Advert_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Advert.Popup
        Advert_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Fills labels on helpbox1 with review quotations and their attributions, shows it modally,
    ''' then returns focus to the equals button.
    ''' </summary>
    Public Sub Advert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Advert.Click
        'book
        helpbox1.sacks.Text = "It is challenging to combine a novel with ´lectures´ " + _
                "and Delmore does so ingeniously in GALEN´S LECTURES. It is " + _
                "certainly very readable."
        helpbox1.Sacks2.Text = "-- Oliver Sacks, M.D., Author of AWAKENINGS, " + _
              "THE MAN WHO MISTOOK HIS WIFE FOR A HAT and UNCLE TUNGSTEN."
        helpbox1.Hoffmann.Text = "The chemistry within the lectures is beautifully done. " + _
                "The chemistry outside of the lectures is excellent. The lectures and" + _
                " the remainder of the narrative are in a symbiotic relationship.  " + _
                "Galen is a well worked through and believable character."
        helpbox1.Hoffmann2.Text = "-- Dr. Roald Hoffmann, Frank H. T. Rhodes Professor " + _
        "of Humane Letters at Cornell University and 1981 Nobel Laureate."
        helpbox1.Volk.Text = "A well crafted story for those with an interest " + _
        "in chemistry. A unique and recommended narrative."
        helpbox1.Volk2.Text = "-- Carol Volk, Midwest Book Review"
        helpbox1.Robbins.Text = "A compelling story. I really enjoyed it very much."
        helpbox1.Robbins2.Text = "-- Jeffrey Robbins, Editor, Perseus Books."
        helpbox1.ShowDialog()
        Me.equal.Focus()


    End Sub


    ''' <summary>
    ''' Works like divide, with opp 3 and the operator "*".
    ''' </summary>
    Private Sub times_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles times.Click
        If eror = 0 Then
            If BASEset.Text = "TIM" And TIMlock = 0 Then
                hmstosecs()
            End If
            If operation = "i" Then Exit Sub
            opp = 3
            If scrll <> 0 And BASEset.Text = "dec" Then
                scrll = -1
                mean_Click(mean, New System.EventArgs())
            End If
            If directed = 0 And runningtotal = 1 Then
                director()
                operation = "*"
                directed = 0
            Else
                applyoperation()
            End If
        End If

    End Sub
End Class
