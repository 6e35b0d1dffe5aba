' Normalizes answer strings so a leading decimal point gets a zero, clamps the decimal-places box
' to a whole number from 0 to 15, and doubles the statistics arrays' capacity whenever the count
' outgrows it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
    Public Function fractionalanswerhandler(ByVal datastring)
        datastring = Trim(datastring)
        len22 = Len(datastring)
        If Mid(datastring, 1, 1) = "." Then
            datastring = "0" + datastring
        ElseIf Mid(datastring, 1, 1) = "-" And Mid(datastring, 2, 1) = "." Then
            ' For "-.5", len22 is 3, so the last two characters ".5" follow "-0", giving "-0.5".
            datastring = "-0" & VB.Right(datastring, len22 - 1)
        End If

        fractionalanswerhandler = datastring

    End Function
	Private Sub fixdecimal()
		If Not IsNumeric(Trim(Decimalplaces.Text)) Then
			Decimalplaces.Text = "6"
		End If
		If Val(Decimalplaces.Text) < 0 Then
			Decimalplaces.Text = "0"
		End If
		If Int(Val(Decimalplaces.Text)) <> Val(Decimalplaces.Text) Then
			Decimalplaces.Text = Str(Int(Val(Decimalplaces.Text)))
		End If
		If Val(Decimalplaces.Text) > 15 Then
			Decimalplaces.Text = "15"
		End If
	End Sub
	Public Sub checkmeancount()
		If meancount > stathelp Then
			Do While meancount > stathelp
				' With stathelp 10 and meancount 25, this doubles to 20, then 40.
				stathelp = stathelp * 2
			Loop 
			ReDim Preserve meendata(stathelp)
			ReDim Preserve meddata(stathelp)
			ReDim Preserve values(2, stathelp)
		End If
	End Sub
End Class
