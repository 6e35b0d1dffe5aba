' Writes the first Mrows by Mcols cells of the given matrix to a file as tab-separated text, one
' row per line, and shows an error message if any step fails.
Imports System.Math
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form
    Public Sub storematrix(ByVal FILE, ByVal invrse)
        On Error GoTo outerror
        FileOpen(1, FILE, OpenMode.Output)
        Dim textline As String = ""
        For iii = 1 To Mrows
            For j = 1 To Mcols
                ' Tabs go only between cells, so a row of 3 cells gets 2 tabs and no trailing tab.
                If j < Mcols Then
                    textline = textline & invrse(iii, j) & vbTab
                Else
                    textline = textline & invrse(iii, j)
                End If
            Next j
            PrintLine(1, textline)
            ' Reset so the next row starts a new line instead of appending to this one.
            textline = ""
        Next iii
        FileClose()
        On Error GoTo 0
        Exit Sub
outerror:
        Display.Text = "File Error:2"
        ' Closes the file on the error path too, so it is not left open.
        FileClose()
        Exit Sub
    End Sub
End Class
