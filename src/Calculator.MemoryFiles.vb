' Saves and restores the calculator's working state through file number 1 as plain text, one value
' per line. savememoryguts writes fields in a fixed order, and writes each count (meancount, n1,
' n2, stackpost) before the records it governs, so that order is the file layout. Each load
' handler opens a file on number 1 for input, calls loadmemoryguts, closes files and logs the file
' name with liste. Open or write failures only put a message on the display.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Expects file number 1 to be open for output already. It neither opens nor closes the file.
	''' </summary>
	Public Sub savememoryguts()
		liste("     Memory Stored to ...")
		' From here any write error jumps to L0 and skips every remaining line, which leaves the
		' file partly written.
		On Error GoTo L0
		PrintLine(1, ds)
		PrintLine(1, paren)
		PrintLine(1, bloat)
		PrintLine(1, stathelp)
		PrintLine(1, BASEset.Text)
		PrintLine(1, memset)
		For i = 0 To 9
			' The comma becomes a semicolon in the memory slot itself, not only in the written
			' line, so the stored value changes too.
			If findpos2(memory(i), ",") <> 0 Then
				memory(i) = replacechar(memory(i), ",", ";")
			End If
			PrintLine(1, memory(i))
			PrintLine(1, memcolor(i))
		Next 
		PrintLine(1, baseincrement)
		PrintLine(1, meancount)
		' For example, a meancount of 3 writes three meendata/meddata pairs for indices 1 to 3,
		' and zero writes none.
		If meancount <> 0 Then
			For i = 1 To CInt(meancount)
				PrintLine(1, meendata(i))
				PrintLine(1, meddata(i))
			Next 
		End If
		PrintLine(1, n1)
		PrintLine(1, n2)
		PrintLine(1, stackpost)
		If n1 <> 0 Then
			For i = 1 To n1
				PrintLine(1, Xinput(i))
				PrintLine(1, Yinput(i))
			Next 
		End If
		If n2 <> 0 Then
			For i = 1 To n2
				PrintLine(1, X1input(i))
				PrintLine(1, X2input(i))
				PrintLine(1, Y2input(i))
			Next 
		End If
		' Each stack level takes nine lines. With stackpost at 0 the loop writes nothing.
		For i = 1 To stackpost
			PrintLine(1, stack(i))
			PrintLine(1, stackrt(i))
			PrintLine(1, stackdigitcount(i))
			PrintLine(1, stackop(i))
			PrintLine(1, stackfirst(i))
			PrintLine(1, stacksecond(i))
			PrintLine(1, stackjump(i))
			PrintLine(1, stackjump2(i))
			PrintLine(1, stackjump2a(i))
		Next 
		PrintLine(1, memoryX)
		PrintLine(1, memoryY)
		PrintLine(1, Xfactor)
		PrintLine(1, iACTIVE)
		PrintLine(1, iLOCK)
		PrintLine(1, pACTIVE)
		PrintLine(1, pLOCK)
		PrintLine(1, a)
		PrintLine(1, b)
		PrintLine(1, a2)
		PrintLine(1, b1)
		PrintLine(1, b2)
		PrintLine(1, m)
		PrintLine(1, Decimalplaces.Text)
		PrintLine(1, Label4.Text)
		PrintLine(1, firstnumber)
		PrintLine(1, meen)
		PrintLine(1, sumdeviations)
		PrintLine(1, runningtotal)
		PrintLine(1, runtotal)
		' A blank operation becomes one space so its line is never empty, and the field keeps that
		' space afterwards.
		If operation = "" Then
			operation = " "
		End If
		PrintLine(1, opp)
		PrintLine(1, operation)
		PrintLine(1, tapeback)
		PrintLine(1, firstnumbersquared)
		PrintLine(1, Display.Text)
		PrintLine(1, fulldisplay)
		PrintLine(1, trigfunction.Text)
		PrintLine(1, Conversion_Renamed.Text)
		PrintLine(1, constants_Renamed.Text)
		PrintLine(1, decimalcount)
		PrintLine(1, digitcount)
		PrintLine(1, blocker)
		PrintLine(1, dcount)
		PrintLine(1, closepare)
		PrintLine(1, closepar)
		PrintLine(1, preprint)
		PrintLine(1, operationexecute)
		PrintLine(1, sumdeviations)
		PrintLine(1, finished)
		PrintLine(1, firstnumberc)
		PrintLine(1, regression.Text)
		PrintLine(1, multipleregression.Text)
		PrintLine(1, secondnumber)
		PrintLine(1, secondnumberc)
		PrintLine(1, answerc)
		PrintLine(1, ebox.Visible)
		PrintLine(1, meensqrd)
		PrintLine(1, oppar)
		PrintLine(1, regression.Text)
		PrintLine(1, multipleregression.Text)
		PrintLine(1, mean.Text)
		' Writes one less than the current scrll value.
		PrintLine(1, scrll - 1)
		PrintLine(1, response)
		PrintLine(1, follower)
		PrintLine(1, ypresent)
		PrintLine(1, eror)
		PrintLine(1, xpresent)
		PrintLine(1, lockout2)
		PrintLine(1, changeenter)
		PrintLine(1, fntrap)
		PrintLine(1, fntrapc)
		PrintLine(1, DT)
		PrintLine(1, opec)
		PrintLine(1, runner2)
		PrintLine(1, memred)
		PrintLine(1, memread)
		PrintLine(1, precent)
		PrintLine(1, pii)
		PrintLine(1, getmean)
		PrintLine(1, super)
		PrintLine(1, konstanttrap)
		PrintLine(1, dtdt)
		PrintLine(1, savver)
		PrintLine(1, front)
		PrintLine(1, length)
		PrintLine(1, quad2)
		PrintLine(1, quad3)
		PrintLine(1, openforinterest)
		PrintLine(1, firstnumbersquared)
		PrintLine(1, equalsign)
		On Error GoTo 0
		Exit Sub
		
L0: 
		Display.Text = "Write failure."
	End Sub
	
	Public Sub loadLoad_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Loadload.Popup
		loadLoad_Click(eventSender, eventArgs)
	End Sub
	
	Private Sub LoadMemoryfrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadMemoryfrom.Click
		Dim D As String
		If OpenFileDialog1.ShowDialog = DialogResult.OK Then
			
			On Error GoTo L0
			' Only the open is trapped, so errors raised inside loadmemoryguts are not caught by
			' this handler.
			FileOpen(1,  OpenFileDialog1.FileName, OpenMode.Input)
			On Error GoTo 0
			loadmemoryguts()
			' FileClose with no arguments closes every open file, not just number 1.
			FileClose()
			D = getfileonly(OpenFileDialog1.FileName)
			liste(D)
		End If
		
		Exit Sub
L0: 
		Display.Text = "No data."
	End Sub
	Public Sub loadLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Loadload.Click
		On Error GoTo L0
		' spath is joined to the file name directly, with no separator added.
		FileOpen(1, spath + "ptc data.txt", OpenMode.Input)
		On Error GoTo 0
		loadmemoryguts()
		FileClose()
		liste("ptc data.txt")
		
		Exit Sub
L0: 
		Display.Text = "No data."
	End Sub
End Class
