Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The step handler of the entry flows that equationsender, equationsender2 and callenterstat
    ''' start: equation names the flow and quad its step. A flow runs round after round until the
    ''' tape is cleared or another menu is opened.
    ''' </summary>
    Private Sub ENTER_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ENTER.Click
        If eror <> 0 Then Exit Sub
        ' allfunck_Click and ythpower clear equation but leave ENTER visible.
        If equation = "" Then equal.Focus() : Exit Sub
        Select Case equation
            Case "quadratic"
                enterquadratic()
        End Select
        equal.Focus()
    End Sub

    ''' <summary>
    ''' Reads the number in the display into stump for the tape. A bad entry shows "Re-enter.",
    ''' keeps the step and returns False.
    ''' </summary>
    Private Function acceptentry() As Boolean
        response = 1
        entrycheck()
        If response = 0 Or goeror = 2 Then Return False
        ' qualify also lets complex and polar text and some prompts through.
        If Not IsNumeric(Display.Text) Then reenter() : Return False
        processnumber(Display.Text)
        Return True
    End Function

    Private Sub reenter()
        Display.Text = "Re-enter." : operationexecute = 1 : decimalcount = 0
    End Sub

    Private Sub nextprompt(ByVal prompt As String, ByVal code As String)
        Display.Text = prompt : quad = code : operationexecute = 1 : decimalcount = 0 : digitcount = 0 : fulldisplay = ""
    End Sub

    ''' <summary>
    ''' The text of a complex value on the tape, as the complex keys print it.
    ''' </summary>
    Private Function complextext(ByVal re As Double, ByVal im As Double) As String
        Return processnumber1(Str(re)) & " +  i * (" & processnumber1(Str(im)) & ")"
    End Function

    ''' <summary>
    ''' aX^2 + bX + c = 0: a, b and c, then both roots, real or complex.
    ''' </summary>
    Private Sub enterquadratic()
        If Not acceptentry() Then Exit Sub
        Select Case quad
            Case "a"
                If Val(Display.Text) = 0 Then reenter() : Exit Sub
                qda = Trim(Display.Text) : strqda = stump
                liste("a= " & stump) : nextprompt("input b", "b")
            Case "b"
                qdb = Trim(Display.Text) : strqdb = stump
                liste("b= " & stump) : nextprompt("input c", "c")
            Case "c"
                qdc = Trim(Display.Text) : strqdc = stump
                liste("c= " & stump)
                r = Val(qdb) ^ 2 - 4 * Val(qda) * Val(qdc)
                Dim twoa As Double = 2 * Val(qda)
                If r >= 0 Then
                    XX1 = processnumber1(Str((-Val(qdb) + Math.Sqrt(r)) / twoa))
                    XX2 = processnumber1(Str((-Val(qdb) - Math.Sqrt(r)) / twoa))
                Else
                    XX1 = complextext(-Val(qdb) / twoa, Math.Sqrt(-r) / twoa)
                    XX2 = complextext(-Val(qdb) / twoa, -Math.Sqrt(-r) / twoa)
                End If
                liste("------------") : liste("X1= " & XX1) : liste("X2= " & XX2) : liste("")
                equationselect = "parabola2"
                nextprompt("input a", "a")
        End Select
    End Sub
End Class
