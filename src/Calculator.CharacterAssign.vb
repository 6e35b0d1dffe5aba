' Splits a typed expression into tokens one position at a time: characterassign reads the
' character at readindex and, where a known multi-letter name or sign starts there, consumes it
' whole. Operators, pi, rn, E- and ordinary characters come back as the return value. Function
' names such as sin, cosh or log, and prefix signs, come back as an empty string and are recorded
' in the shared fields jump, jump2 and jump2a. The index of the last consumed character goes into
' the shared field lastconsumed, so the caller must read it after each call to find where the next
' token starts. The function never sets jump back to empty, so whether sin, cos or tan is matched,
' and where a prefix minus is recorded, depend on jump as left by earlier calls.
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the token at position readindex, or "" when the symbol is a sign or function name.
    ''' Those are recorded in jump, jump2 or jump2a instead. The index of the last character
    ''' consumed is left in lastconsumed, so multi-letter tokens move it past their final letter.
    ''' </summary>
    Function characterassign(ByVal equationstring, ByVal readindex)
        ' Mid is 1-based, so readindex 1 is the first character. Past the end of the string Mid
        ' returns an empty string, which matches no case and is returned unchanged.
        Dim character As String = Mid(equationstring, readindex, 1)
        Dim previouscharacter, characters6, characters4, characters3 As String
        Select Case character
            Case "m"
                ' position is a variable held outside this function. For "m3" readindex moves onto
                ' the 3, so the digit counts as consumed even though the returned token is just
                ' "m".
                position = Mid(equationstring, readindex + 1, 1)
                If IsNumeric(position) = True Then
                    character = "m"
                    readindex = readindex + 1
                End If
            Case "p"
                ' Only two characters are compared. For "pi2" the token "pi" is returned and
                ' lastconsumed points at the i.
                If Mid(equationstring, readindex, 2) = "pi" Or Mid(equationstring, readindex, 2) = "PI" Or Mid(equationstring, readindex, 2) = "Pi" Or Mid(equationstring, readindex, 2) = "pI" Then
                    character = "pi"
                    readindex = readindex + 1
                End If
            Case "r"
                If Mid(equationstring, readindex, 2) = "rn" Or Mid(equationstring, readindex, 2) = "RN" Or Mid(equationstring, readindex, 2) = "Rn" Or Mid(equationstring, readindex, 2) = "rN" Then
                    character = "rn"
                    readindex = readindex + 1
                End If
            Case "l"
                ' "log" consumes three characters. Any other l is taken as ln without checking the
                ' second letter, and two characters are consumed.
                If Mid(equationstring, readindex, 3) = "log" Then
                    character = ""
                    readindex = readindex + 2
                    jump = "log"
                Else
                    character = ""
                    readindex = readindex + 1
                    jump = "ln"
                End If
            Case "-"
                ' A sign's role depends on the character before it. For "3-2" at readindex 2 the
                ' previous character is 3, so "-" is returned as subtraction. For "(-2" it is "(",
                ' so the minus is a prefix sign.
                previouscharacter = Mid(equationstring, readindex - 1, 1)
                Select Case previouscharacter
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "-"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "-"
                    ' A prefix minus returns nothing. It records "-+" in jump2 when jump is empty,
                    ' and in jump2a when jump already holds a function name.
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
                previouscharacter = Mid(equationstring, readindex - 1, 1)
                Select Case previouscharacter
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "+"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "+"
                    ' A prefix plus returns nothing and only sets jump2 to empty, which discards a
                    ' "-+" recorded there earlier.
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "*"
                previouscharacter = Mid(equationstring, readindex - 1, 1)
                Select Case previouscharacter
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "*"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "*"
                    ' A "*" in prefix position is handled like a prefix plus: nothing is returned
                    ' and jump2 is cleared.
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "/"
                previouscharacter = Mid(equationstring, readindex - 1, 1)
                Select Case previouscharacter
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "/"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "/"
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "^"
                previouscharacter = Mid(equationstring, readindex - 1, 1)
                Select Case previouscharacter
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "d", "q", "v"
                        character = "^"
                    Case ".", ")", "]", "}", "x", "X", "y", "Y", "e", "i", "!", "%"
                        character = "^"
                    Case Else
                        character = ""
                        jump2 = ""
                End Select
            Case "E"
                ' E followed by a minus becomes the single token "E-", so that minus is never
                ' treated as subtraction or a prefix sign. A lone E is returned unchanged.
                If Mid(equationstring, readindex, 2) = "E-" Then
                    character = "E-"
                    readindex = readindex + 1
                End If
            Case "s"
                ' The checks run in sequence from an index that earlier matches have already
                ' advanced. For "sinh(2)" at readindex 1, "sinh" moves readindex to 4 and sets
                ' jump. The three-letter check then reads "h(2", so nothing more matches and "" is
                ' returned with lastconsumed 4.
                characters6 = Mid(equationstring, readindex, 6)
                If characters6 = "sin-1," Then
                    character = ""
                    readindex = readindex + 5
                    jump = "sin-1,"
                End If
                characters4 = Mid(equationstring, readindex, 4)
                If characters4 = "sinh" Then
                    character = ""
                    readindex = readindex + 3
                    jump = "sinh"
                End If
                characters3 = Mid(equationstring, readindex, 3)
                ' The sin match also requires jump to be empty, so it is skipped while jump still
                ' holds a name from this call or an earlier one. The sec match has no such guard.
                If characters3 = "sin" Then
                    If jump = "" Then
                        character = ""
                        readindex = readindex + 2
                        jump = "sin"
                    End If
                Else
                    If characters3 = "sec" Then
                        character = ""
                        readindex = readindex + 2
                        jump = "sec"
                    End If
                End If
                ' An s that started no known name while jump is empty yields nothing and sets
                ' jump2 to "-+", the same flag a prefix minus sets.
                If jump = "" Then
                    character = ""
                    jump2 = "-+"
                End If
            Case "c"
                ' Follows the same order as the s branch, and only the cos match is guarded by
                ' jump. No fallback follows, so an unmatched c is returned as "c".
                characters6 = Mid(equationstring, readindex, 6)
                If characters6 = "cos-1," Then
                    character = ""
                    readindex = readindex + 5
                    jump = "cos-1,"
                End If
                characters4 = Mid(equationstring, readindex, 4)
                If characters4 = "cosh" Then
                    character = ""
                    readindex = readindex + 3
                    jump = "cosh"
                End If
                characters3 = Mid(equationstring, readindex, 3)
                If characters3 = "cos" Then
                    If jump = "" Then
                        character = ""
                        readindex = readindex + 2
                        jump = "cos"
                    End If
                Else
                    If characters3 = "csc" Then
                        character = ""
                        readindex = readindex + 2
                        jump = "csc"
                    Else
                        If characters3 = "cot" Then
                            character = ""
                            readindex = readindex + 2
                            jump = "cot"
                        End If
                    End If
                End If
            Case "t"
                ' Follows the same pattern for tan-1, tanh and tan, and an unmatched t is returned
                ' as "t".
                characters6 = Mid(equationstring, readindex, 6)
                If characters6 = "tan-1," Then
                    character = ""
                    readindex = readindex + 5
                    jump = "tan-1,"
                End If
                characters4 = Mid(equationstring, readindex, 4)
                If characters4 = "tanh" Then
                    character = ""
                    readindex = readindex + 3
                    jump = "tanh"
                End If
                characters3 = Mid(equationstring, readindex, 3)
                If characters3 = "tan" Then
                    If jump = "" Then
                        character = ""
                        readindex = readindex + 2
                        jump = "tan"
                    End If
                End If
        End Select
        ' The caller reads the new index from lastconsumed, because readindex is passed by value.
        lastconsumed = readindex
        ' An empty result tells the caller that the consumed text was recorded in jump, jump2 or
        ' jump2a instead of forming a token.
        Return character
    End Function

End Class
