' Records entered equations on a growing tape and checks display input before an operation runs.
' liste stores each entry at index rw, enlarging tapelist when needed, then calls writeout and
' scrolopen. entrycheck runs fixdecimal, qualify and check100, and on failure sets
' operationexecute to 1 and clears decimalcount.
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies entries 0 to oldsize through holder, because a plain ReDim to size check clears
    ''' tapelist; check must be at least oldsize.
    ''' </summary>
    Sub growarray(ByRef tapelist() As String, ByVal oldsize As Integer, ByVal check As Integer)
        Dim small As Short
        ReDim holder(oldsize)
        For small = 0 To oldsize
            holder(small) = tapelist(small)
        Next
        ReDim tapelist(check)
        For small = 0 To oldsize
            tapelist(small) = holder(small)
        Next
    End Sub

    Sub myredim(ByRef holder() As String)
        ReDim holder(50)
    End Sub

    Sub liste(ByVal eqn)
        ' When super is 1, nothing is added to the tape.
        If super = 1 Then
            Exit Sub
        Else
            On Error GoTo L0
            If check < rw Then
                ' Doubles capacity until it reaches rw, e.g. check 50 and rw 51 give 100.
                Do While check < rw
                    check = check * 2
                Loop
                ReDim Preserve tapelist(check)
            End If
            tapelist(rw) = eqn
            writeout()
            rw = rw + 1
            scrolopen()
            On Error GoTo 0
            Exit Sub
        End If
' Any error while appending shows "in list." instead.
L0:     Display.Text = "in list."
    End Sub

    Sub entrycheck()
        fixdecimal()
        ' Prompt texts skip the qualify check.
        If Display.Text = "input n (0)" Or Display.Text = "P (atm)" Or Display.Text = "vol. (l)" Or Display.Text = "temp. (°C)" Or Display.Text = "moles" Or Display.Text = "temp. (K)" Then
        Else
            response = 0
            response = qualify(Display.Text)
            If response = 0 Then
                Display.Text = "Re-enter."
                operationexecute = 1
                decimalcount = 0
                Exit Sub
            End If
        End If
        check100()
        If goeror = 2 Then
            operationexecute = 1
            decimalcount = 0
            Exit Sub
        End If
    End Sub
End Class
