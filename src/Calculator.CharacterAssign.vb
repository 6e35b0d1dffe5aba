Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the token at position xxxxxx, or "" when the symbol is a sign or function name.
    ''' Those are recorded in jump, jump2 or jump2a instead. The index of the last character
    ''' consumed is left in zzzzzz, so multi-letter tokens move it past their final letter.
    ''' </summary>
    Function characterassign(ByVal equationstring, ByVal xxxxxx)
        Dim character As String = Mid(equationstring, xxxxxx, 1)
        Dim subtract1, xxcharacterarea6, xxcharacterarea4, xxcharacterarea3 As String
        Select Case character
            Case "m"
                ' A memory slot is "m" followed by a digit. The digit stays in position, and the
                ' read index steps onto it, so "m3" consumes both characters.
                position = Mid(equationstring, xxxxxx + 1, 1)
                If IsNumeric(position) = True Then
                    character = "m"
                    xxxxxx = xxxxxx + 1
                End If
            Case "p"
                ' All four casings are listed because the comparison is case-sensitive.
                If Mid(equationstring, xxxxxx, 2) = "pi" Or Mid(equationstring, xxxxxx, 2) = "PI" Or Mid(equationstring, xxxxxx, 2) = "Pi" Or Mid(equationstring, xxxxxx, 2) = "pI" Then
                    character = "pi"
                    xxxxxx = xxxxxx + 1
                End If
            Case "r"
                If Mid(equationstring, xxxxxx, 2) = "rn" Or Mid(equationstring, xxxxxx, 2) = "RN" Or Mid(equationstring, xxxxxx, 2) = "Rn" Or Mid(equationstring, xxxxxx, 2) = "rN" Then
                    character = "rn"
                    xxxxxx = xxxxxx + 1
                End If
            Case "l"
                ' Any "l" not starting "log" is taken as "ln". For "ln5" at index 1, the index
                ' ends at 2, on the "n".
                If Mid(equationstring, xxxxxx, 3) = "log" Then
                    character = ""
                    xxxxxx = xxxxxx + 2
                    jump = "log"
                Else
                    character = ""
                    xxxxxx = xxxxxx + 1
                    jump = "ln"
                End If
            Case "-"
                ' A minus is binary only when the previous character ends an operand, as in "3-2"
                ' or ")-2". Otherwise it is a sign, as in "(-2". The sign goes to jump2 when no
                ' function is pending, or to jump2a when one is, so it can apply to that
                ' function's argument.
                subtract1 = Mid(equationstring, xxxxxx - 1, 1)
                Select Case subtract1
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "-"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "-"
                    Case Else
                        character = ""
                        Select Case jump
                            Case ""
                                jump2 = "-+"
                            Case Else
                                jump2a = "-+"
                        End Select
                End Select
            Case "+"
                subtract1 = Mid(equationstring, xxxxxx - 1, 1)
                Select Case subtract1
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "+"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "+"
                    Case Else
                        ' A leading plus changes nothing, so it only clears any pending sign.
                        character = ""
                        jump2 = ""
                End Select
            Case "*"
                subtract1 = Mid(equationstring, xxxxxx - 1, 1)
                Select Case subtract1
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "*"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "*"
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "/"
                subtract1 = Mid(equationstring, xxxxxx - 1, 1)
                Select Case subtract1
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "/"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "/"
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "^"
                subtract1 = Mid(equationstring, xxxxxx - 1, 1)
                Select Case subtract1
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "^"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "^"
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "E"
                ' "E-" is read as one exponent token, so its minus is never taken as an operator
                ' or a sign.
                If Mid(equationstring, xxxxxx, 2) = "E-" Then
                    character = "E-"
                    xxxxxx = xxxxxx + 1
                End If
            Case "s"
                ' The longest names are tested first because "sin-1,", "sinh" and "sin" share a
                ' prefix. For "sinh" at index 3, the index becomes 6, on the "h".
                xxcharacterarea6 = Mid(equationstring, xxxxxx, 6)
                If xxcharacterarea6 = "sin-1," Then
                    character = ""
                    xxxxxx = xxxxxx + 5
                    jump = "sin-1,"
                End If
                xxcharacterarea4 = Mid(equationstring, xxxxxx, 4)
                If xxcharacterarea4 = "sinh" Then
                    character = ""
                    xxxxxx = xxxxxx + 3
                    jump = "sinh"
                End If
                xxcharacterarea3 = Mid(equationstring, xxxxxx, 3)
                If xxcharacterarea3 = "sin" Then
                    ' The jump = "" guard stops "sin" from matching again once a longer name has
                    ' already been taken.
                    If jump = "" Then
                        character = ""
                        xxxxxx = xxxxxx + 2
                        jump = "sin"
                    End If
                Else
                    If xxcharacterarea3 = "sec" Then
                        character = ""
                        xxxxxx = xxxxxx + 2
                        jump = "sec"
                    End If
                End If
                ' An "s" that starts no known function yields "" and sets jump2 to "-+".
                If jump = "" Then
                    character = ""
                    jump2 = "-+"
                End If
            Case "c"
                xxcharacterarea6 = Mid(equationstring, xxxxxx, 6)
                If xxcharacterarea6 = "cos-1," Then
                    character = ""
                    xxxxxx = xxxxxx + 5
                    jump = "cos-1,"
                End If
                xxcharacterarea4 = Mid(equationstring, xxxxxx, 4)
                If xxcharacterarea4 = "cosh" Then
                    character = ""
                    xxxxxx = xxxxxx + 3
                    jump = "cosh"
                End If
                xxcharacterarea3 = Mid(equationstring, xxxxxx, 3)
                If xxcharacterarea3 = "cos" Then
                    If jump = "" Then
                        character = ""
                        xxxxxx = xxxxxx + 2
                        jump = "cos"
                    End If
                Else
                    If xxcharacterarea3 = "csc" Then
                        character = ""
                        xxxxxx = xxxxxx + 2
                        jump = "csc"
                    Else
                        If xxcharacterarea3 = "cot" Then
                            character = ""
                            xxxxxx = xxxxxx + 2
                            jump = "cot"
                        End If
                    End If
                End If
            Case "t"
                xxcharacterarea6 = Mid(equationstring, xxxxxx, 6)
                If xxcharacterarea6 = "tan-1," Then
                    character = ""
                    xxxxxx = xxxxxx + 5
                    jump = "tan-1,"
                End If
                xxcharacterarea4 = Mid(equationstring, xxxxxx, 4)
                If xxcharacterarea4 = "tanh" Then
                    character = ""
                    xxxxxx = xxxxxx + 3
                    jump = "tanh"
                End If
                xxcharacterarea3 = Mid(equationstring, xxxxxx, 3)
                If xxcharacterarea3 = "tan" Then
                    If jump = "" Then
                        character = ""
                        xxxxxx = xxxxxx + 2
                        jump = "tan"
                    End If
                End If
        End Select
        ' The caller reads the new index from zzzzzz, because xxxxxx is passed by value.
        zzzzzz = xxxxxx
        Return character
    End Function

End Class
