' Computes a 30/360 day difference between two dates, and checks a registration number against a
' stored key and the customer name. The check first requires the registration number and key to be
' the same length. It then reduces the customer name to lowercase letters and compares each key
' character with a digit derived from the name and registration characters at that position,
' setting the shared registration flag. Errors while the name is being cleaned are routed to a
' handler that shows "error" in the display.
Imports System.io
Imports VB = Microsoft.VisualBasic

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Treats every month as 30 days and every year as 360, with no end-of-month adjustment; 15 Jan
    ''' 2020 to 10 Mar 2021 gives 360 + 60 - 5 = 415.
    ''' </summary>
    Public Function Days360(ByVal Date1, ByVal Date2)
        Dim Y1, Y2, M1, M2, D1, D2 As Short
        Y1 = DatePart("yyyy", Date1)
        M1 = DatePart("m", Date1)
        D1 = DatePart("d", Date1)
        Y2 = DatePart("yyyy", Date2)
        M2 = DatePart("m", Date2)
        D2 = DatePart("d", Date2)
        Return (Y2 - Y1) * 360 + (M2 - M1) * 30 + (D2 - D1)
    End Function
    Public Sub checknamenumber()
        Dim ver As String
        Dim increase As Short
        Dim count As String
        Dim rnr As String
        Dim namlength As Short
        Dim length As Short
        Dim a, c As Short
        Dim j As Short
        Dim nam As String
        Const lettermin As Short = 96
        Const lettermax As Short = 123
        Dim retord As Short
        Dim anv As Short
        Dim forskel As Short
        Dim ord As String
        namlength = Len(regnumber)
        ' A length mismatch fails at once and shuts the program down; the per-position loop below
        ' reads namlength characters from both strings.
        If namlength <> Len(RegisterKEY) Then
            registration = False
            liste("No Registration.")
            shutdown("false")
        Else
            length = Len(CustName)
            On Error GoTo Fejl
            ' Removes digits, spaces and the listed punctuation; after each removal, length
            ' shrinks and j steps back so the character shifted into position j is examined too.
            For j = 1 To length
                If (Mid(CustName, j, 1) = "@" Or Mid(CustName, j, 1) = " " Or Mid(CustName, j, 1) = "0" Or _
                      Mid(CustName, j, 1) = "1" _
                  Or Mid(CustName, j, 1) = "2" Or Mid(CustName, j, 1) = "3" Or Mid(CustName, j, 1) = "4" Or Mid(CustName, j, 1) = "5" _
                  Or Mid(CustName, j, 1) = "6" Or Mid(CustName, j, 1) = "7" Or Mid(CustName, j, 1) = "8" Or Mid(CustName, j, 1) = "9" _
                  Or Mid(CustName, j, 1) = "\" Or Mid(CustName, j, 1) = "!" Or Mid(CustName, j, 1) = ":" Or Mid(CustName, j, 1) = "#" _
                  Or Mid(CustName, j, 1) = ";" Or Mid(CustName, j, 1) = "," Or Mid(CustName, j, 1) = "_" Or Mid(CustName, j, 1) = "-" _
                  Or Mid(CustName, j, 1) = "." Or Mid(CustName, j, 1) = "~" Or Mid(CustName, j, 1) = "'" Or Mid(CustName, j, 1) = "`" _
                  Or Mid(CustName, j, 1) = "%" Or Mid(CustName, j, 1) = "<" Or Mid(CustName, j, 1) = ">" Or Mid(CustName, j, 1) = "^" _
                  Or Mid(CustName, j, 1) = "$" Or Mid(CustName, j, 1) = "|" Or Mid(CustName, j, 1) = "*" Or Mid(CustName, j, 1) = "(" _
                  Or Mid(CustName, j, 1) = ")" Or Mid(CustName, j, 1) = "[" Or Mid(CustName, j, 1) = "]" Or Mid(CustName, j, 1) = "{" _
                  Or Mid(CustName, j, 1) = "}" Or Mid(CustName, j, 1) = "+" Or Mid(CustName, j, 1) = "?") Then

                    CustName = VB.Left(CustName, j - 1) & VB.Right(CustName, length - j)
                    length -= 1
                    j -= 1
                End If
            Next

            ' Lowercases A-Z by adding 32, then replaces anything outside a-z (codes 97 to 122)
            ' with x, so "Zoë" becomes "zox".
            For j = 1 To length
                increase = Asc(Mid(CustName, j, 1))
                If (increase >= 65 And increase <= 90) Then
                    CustName = VB.Left(CustName, j - 1) & Chr(increase + 32) & VB.Right(CustName, length - j)
                    increase += 32
                End If
                If increase <= lettermin Or increase >= lettermax Then
                    CustName = VB.Left(CustName, j - 1) & "x" & VB.Right(CustName, length - j)
                End If
            Next
            ' From here an error is no longer routed to Fejl; an empty cleaned name leaves nam
            ' empty, and Asc then raises to the caller.
            On Error GoTo 0
            ' anv and retord make the name repeat across the key: with cleaned name "abc" and a
            ' 7-character key, positions 4 and 7 both read "a".
            anv = length
            retord = 0
            forskel = 1
            For c = 1 To namlength
                If c > anv Then
                    retord += length
                    anv += length
                End If
                If c - retord > 0 Then
                    nam = Mid(CustName, c - retord, 1)
                End If
                ord = Mid(RegisterKEY, c, 1)
                rnr = Mid(regnumber, c, 1)
                If rnr = "+" Then
                    rnr = "<"
                End If
                ' At positions 7 and 14 an offset of 38 is also accepted; on a match, rnr is
                ' replaced by a character computed so that the test below yields exactly ord.
                If c = 7 Or c = 14 Then
                    If Int(c / 2) = c / 2 Then
                        If ord = Trim(Str(Asc(nam) - Asc(rnr) - 38)) Then
                            a = Asc(nam) - ord - 40
                            rnr = Chr(a)
                        End If
                    Else
                        If ord = Trim(Str(Asc(nam) - Asc(rnr) - 38)) Then
                            a = Asc(nam) - ord - 35
                            rnr = Chr(a)
                        End If
                    End If
                End If
                ' Even positions use offset 40 and odd ones 35; the key character must equal the
                ' decimal text of Asc(nam) - Asc(rnr) - offset. For example, "m" (109) and "D"
                ' (68) at an odd position require "6". Any mismatch clears registration and
                ' returns.
                If Int(c / 2) = c / 2 Then
                    If ord <> Trim(Str(Asc(nam) - Asc(rnr) - 40)) Then
                        registration = False
                        Exit Sub
                    Else
                        ver = Trim(Str(Asc(nam) - Asc(rnr) - 40))
                    End If
                Else
                    If ord <> Trim(Str(Asc(nam) - Asc(rnr) - 35)) Then
                        registration = False
                        Exit Sub
                    Else
                        ver = Trim(Str(Asc(nam) - Asc(rnr) - 35))
                    End If
                End If
                count += ver
            Next
            ' Reached only when every position matched.
            registration = True
        End If
        ' Keeps normal completion from falling through into the error handler.
        Exit Sub
Fejl:
        Display.Text = "error"
    End Sub

End Class
