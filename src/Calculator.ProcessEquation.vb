' Expands references of the form m followed by one digit inside a colon-prefixed equation from the
' display, then records whether the result holds x or y. grabequation is the entry point: it takes
' the display text and calls processequation only when that text starts with a colon and skip is
' zero. It reads the expanded text back from finalfulldisplay, because processequation returns
' nothing. processequation also uses the shared index ij and sets the shared flags xpresent and
' ypresent without ever clearing them.
Option Strict Off
Option Explicit On 

Partial Public Class Calculator
	Inherits System.Windows.Forms.Form

    'Variables not used by only one procedure

    Sub processequation(ByVal fulldisply As Object)
        Dim lngth, lngth1, lngth2, lngth3, layers As Short
        Dim questionofr As Short
        Dim stopit As Short
        Dim layersref, listedvars, variable As String
        Dim stripeqn As String
        Dim lj, lk, finishit As Short
        stopit = 0
        ' Scanning starts at the second character, so the first character (the leading colon when
        ' called from grabequation) is never checked as a reference.
        ij = 2
        lngth = Len(fulldisply)
        While stopit <> 1
            If Mid(fulldisply, ij, 1) = "m" Then
                variable = Mid(fulldisply, ij + 1, 1)
                If IsNumeric(variable) Then
                    lngth2 = Len(Trim(listedvars))

                    ' listedvars holds the digits already passed to liste in this call, and
                    ' layersref holds every digit substituted so far. Both start empty on each
                    ' call, so each digit is listed once while every occurrence of it is still
                    ' substituted.
                    questionofr = 0
                    layers = 0
                    For lj = 1 To lngth2
                        If variable = Mid(listedvars, lj, 1) Then
                            lngth3 = Len(layersref)
                            For lk = 1 To lngth3
                                If variable = Mid(layersref, lk, 1) Then
                                    layers = 1
                                End If
                            Next lk
                            If layers = 0 Then
                                questionofr = 1
                            End If
                            Exit For
                        End If
                    Next lj
                    'If Questionofr = 0 Then (Do this IF block if layersref value not already stored in layersref variable. 
                    If questionofr = 0 Then
                        If layers = 0 Then
                            listedvars = listedvars + variable
                            'add m(variable) value here
                            liste("m" + variable + " = " + memory(CInt(variable)))

                        End If

                        layersref = layersref + variable

                        lngth1 = Len(Trim(memory(CInt(variable))))

                        stripeqn = Trim(memory(CInt(variable)))

                        ' And binds tighter than Or, so the stored text is used directly when it
                        ' is a whole :...= equation or a lone x or y. Any other stored value goes
                        ' through stripwords instead.
                        If Microsoft.VisualBasic.Left(Trim(memory(CInt(variable))), 1) = ":" And Microsoft.VisualBasic.Right(Trim(memory(CInt(variable))), 1) = "=" Or Trim(memory(CInt(variable))) = "X" Or Trim(memory(CInt(variable))) = "x" Or Trim(memory(CInt(variable))) = "Y" Or Trim(memory(CInt(variable))) = "y" Then

                            If Microsoft.VisualBasic.Left(Trim(memory(CInt(variable))), 1) = ":" Then
                                stripeqn = Microsoft.VisualBasic.Right(Trim(memory(CInt(variable))), lngth1 - 1)
                                lngth1 = lngth1 - 1
                            End If
                            'lngth1 - length of symbol. stripeqn=equation value without leading : and trailing =sign

                            If Microsoft.VisualBasic.Right(Trim(memory(CInt(variable))), 1) = "=" Then
                                stripeqn = Microsoft.VisualBasic.Left(stripeqn, lngth1 - 1)
                                lngth1 = lngth1 - 1
                            End If

                            'strip leading : and = and replace the variable with the equation its substituting 
                            fulldisply = Microsoft.VisualBasic.Left(fulldisply, ij - 1) + stripeqn + Microsoft.VisualBasic.Right(fulldisply, lngth - ij - 1)
                            stripeqn = ""
                            'change length value because main string has changed lengths with substitution of substituted variables into orig string. its new value must be tracked so full string isnt processed
                            ij = ij + lngth1 - 1
                            lngth = lngth + lngth1 - 2
                        Else


                            stripeqn = stripwords(variable)
                            lngth1 = Len(stripeqn)
                            fulldisply = Microsoft.VisualBasic.Left(fulldisply, ij - 1) + stripeqn + Microsoft.VisualBasic.Right(fulldisply, lngth - ij - 1)
                            stripeqn = ""
                            ij = ij + lngth1 - 1
                            lngth = lngth + lngth1 - 2
                        End If
                    End If
                End If
            End If
            ' The loop stops when ij reaches the tracked length. Input shorter than two characters
            ' exits after one pass.
            If ij >= lngth Then
                Exit While
            End If
            ij = ij + 1
        End While
        Display.Text = CStr(fulldisply)
        For finishit = 1 To lngth

            If Mid(fulldisply, finishit, 1) = "x" Or Mid(fulldisply, finishit, 1) = "X" Then

                xpresent = 1
                ' Setting finishit to lngth ends the For loop early once both variables are known.
                ' An x or y held in memory counts through memoryX and memoryY.
                If ypresent = 1 Or memoryY = 1 Then
                    finishit = lngth
                End If
            End If
            If Mid(fulldisply, finishit, 1) = "y" Or Mid(fulldisply, finishit, 1) = "Y" Then
                ypresent = 1
                If xpresent = 1 Or memoryX = 1 Then
                    finishit = lngth
                End If
            End If
        Next finishit
        ' The result is handed back through this field because fulldisply is passed ByVal.
        finalfulldisplay = fulldisply
    End Sub

    Sub grabequation()
        ' The trimmed length is kept in eqnlngth, because fulldisplay is emptied at the end.
        fulldisplay = Trim(fulldisplay)
        eqnlngth = Len(fulldisplay)
        If Microsoft.VisualBasic.Left(Trim(Display.Text), 1) = ":" Then
            equationstring = Trim(Display.Text)
            ' When skip is nonzero, the raw colon text is kept without any expansion.
            If skip = 0 Then
                processequation(equationstring)
                equationstring = finalfulldisplay
            End If
        Else
            equationstring = fulldisplay
        End If

        ' Both the display and fulldisplay are cleared in either branch, which leaves
        ' equationstring as the only copy of the equation.
        Display.Text = CStr("")
        fulldisplay = ""

    End Sub
End Class
