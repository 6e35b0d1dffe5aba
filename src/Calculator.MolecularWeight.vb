' Two button handlers on the calculator form that read the shared display text in fulldisplay and
' do nothing while eror is nonzero. One chooses between sumofsquares and runuserfunction from
' state flags and the display content. The other parses a formula that starts with "!" one
' character at a time, takes each element's weight from elementassign, and adds weight times
' count, using a stack of partial sums for brackets and for segments split by symbols such as "*".
' Each step is written out with liste, and the display is cleared after the total or after any
' error.
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in order and the first one that applies wins, so a pending user function or
    ''' an existing unlock goes straight to sumofsquares before the display is looked at.
    ''' </summary>
    Private Sub FunctionSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionSender.Click
        If eror <> 0 Then Exit Sub
        If myfunction <> "" Then sumofsquares() : Exit Sub
        If unlock = 1 Then sumofsquares() : Exit Sub
        ' Setting lockout2 to 2 before the call means this branch can only run once, until other
        ' code resets lockout2 to 1.
        If (xpresent = 1 Or memoryX = 1) And lockout2 = 1 Then lockout2 = 2 : runuserfunction(nosender, noargs) : Exit Sub
        If Microsoft.VisualBasic.Left(Trim(fulldisplay), 1) <> ":" Then Exit Sub
        ' Compares each of the first 25 characters of alphabet with each of the first 25
        ' characters of the display; a single match sets unlock and switches to sumofsquares.
        For i = 1 To 25
            For j = 1 To 25
                If Mid(alphabet, i, 1) = Mid(Trim(fulldisplay), j, 1) Then unlock = 1 : sumofsquares() : Exit Sub
            Next
        Next
        ' Reached only when the display starts with ":" and none of its characters appear in
        ' alphabet.
        runuserfunction(nosender, noargs)
    End Sub

    ' Molecular Weight
    Private Sub MolecularWt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MolecularWt.Click
        If eror <> 0 Then Exit Sub
        Dim formula, elements As String
        Dim length, counter As Int16
        ' weight holds the pending item: an element or a closed group. totalweight is the sum at
        ' the current depth, and startweight(depth) saves the enclosing sum while a group is open.
        Dim weight, totalweight, startweight(2) As Double
        Dim lastcoefficient, lastsymbol As String
        Dim stacklimit, openbracket As Int16
        Dim paren As Boolean
        Dim parenset As Int16
        Dim outercoefficient As String

        ' startweight starts with indices 0 to 2 and is grown whenever the depth reaches
        ' stacklimit.
        stacklimit = 2

        formula = Trim(fulldisplay)
        If Microsoft.VisualBasic.Left(formula, 1) <> "!" Then Exit Sub
        liste("Molecular Weight of:")
        liste("" & formula)
        liste(" ")

        ' The "@" sentinel forces a final fold of the last item and closes any open segment before
        ' the loop ends.
        formula = formula & "@"
        length = Len(formula)

        'initialize counters
        weight = 0
        lastcoefficient = ""
        openbracket = 1 : paren = 0

        'read through the Display to form molecular weight
        For counter = 2 To length
            elements = Trim(Mid(formula, counter, 1))
            Select Case elements

                ' A separator closes any open segment, then opens a new one as an implicit bracket
                ' (paren), so that in "X*5Y" the 5 later becomes outercoefficient and multiplies
                ' all of Y.
                Case "*", "-", "+", "~", "/", ",", "#", "'", "&"
                    If counter = 2 Then liste("   Incorrect Formula.") : liste(" ") : Display.Text = "" : fulldisplay = "" : Exit Sub
                    ' An empty coefficient means a count of 1. It is stored as 1 so the listing
                    ' shows "x 1".
                    If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                    liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient)
                    Symbol = "subT="
                    lastcoefficient = ""
                    If paren Then
                        weight = totalweight : openbracket = openbracket - 1 : lastsymbol = "" : For ii = 1 To openbracket - 1 : lastsymbol = lastsymbol & "-" : Next : totalweight = startweight(openbracket) : lastcoefficient = outercoefficient : outercoefficient = 0 : If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                        liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient)
                        Symbol = "subT="
                        lastcoefficient = ""
                        paren = 0
                        parenset = 0
                    End If
                    ' This push is the same as for an opening bracket, but it has no matching
                    ' closing character. The segment is closed by the next separator or by "@".
                    startweight(openbracket) = totalweight
                    totalweight = 0
                    weight = 0
                    openbracket = openbracket + 1
                    lastsymbol = lastsymbol & "-"
                    If openbracket >= stacklimit Then
                        ' Doubles until the limit is above the depth. For example, depth 2 with
                        ' limit 2 becomes limit 4, and the array is kept with indices 0 to 4.
                        Do Until stacklimit > openbracket : stacklimit = stacklimit * 2 : Loop
                        ReDim Preserve startweight(stacklimit)
                    End If
                    paren = 1

                Case "(", "[", "{"
                    If paren And parenset = 0 Then parenset = 1 : outercoefficient = lastcoefficient : lastcoefficient = 0
                    If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                    If weight > 0.0# Then liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient) : Symbol = "subT"
                    Symbol = "subT="
                    lastcoefficient = ""
                    startweight(openbracket) = totalweight
                    totalweight = 0
                    weight = 0
                    openbracket = openbracket + 1
                    lastsymbol = lastsymbol & "-"
                    If openbracket >= stacklimit Then
                        Do Until stacklimit > openbracket : stacklimit = stacklimit * 2 : Loop
                        ReDim Preserve startweight(stacklimit)
                    End If

                ' Folds the last item inside the group. The group's sum becomes the pending
                ' weight, and the enclosing sum is popped. Digits after the bracket then multiply
                ' the whole group. Trace for "!(OH)2": O plus H gives the group sum, then at "@"
                ' the total is 0 + sum × 2.
                Case ")", "]", "}"
                    ' A closing bracket at depth 1 has no opener to match.
                    If openbracket = 1 Then liste("   Incorrect Formula.") : liste(" ") : Display.Text = "" : fulldisplay = "" : Exit Sub
                    If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                    liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient)
                    Symbol = "subT="
                    lastcoefficient = ""
                    weight = totalweight
                    ' Rebuilds the indentation prefix with one dash for each level below the new
                    ' depth.
                    openbracket = openbracket - 1 : lastsymbol = "" : For ii = 1 To openbracket - 1 : lastsymbol = lastsymbol & "-" : Next
                    totalweight = startweight(openbracket)

                Case "@"
                    If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                    liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient)
                    Symbol = "subT="
                    lastcoefficient = ""
                    ' Closes a segment still open at the end. The group sum is multiplied by the
                    ' number captured before the segment's first element or bracket.
                    If paren Then
                        weight = totalweight : openbracket = openbracket - 1 : lastsymbol = "" : For ii = 1 To openbracket - 1 : lastsymbol = lastsymbol & "-" : Next : totalweight = startweight(openbracket) : lastcoefficient = outercoefficient : If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                        liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient)
                        Symbol = "subT="
                        lastcoefficient = ""
                        paren = 0
                    End If
                    Exit For

                ' elementassign consumes a lowercase letter that follows an element's capital. A
                ' lowercase letter reaching this case has no capital before it.
                Case "a" To "z"
                    liste("   Incorrect Formula.") : liste(" ") : Display.Text = "" : fulldisplay = "" : Exit Sub

                Case "A" To "Z"
                    ' The first element after a separator takes the digits read so far as the
                    ' whole segment's multiplier, instead of its own count.
                    If paren And parenset = 0 Then parenset = 1 : outercoefficient = lastcoefficient : lastcoefficient = ""
                    If lastcoefficient = "" Then totalweight = totalweight + weight : lastcoefficient = 1 Else totalweight = totalweight + weight * CDbl(lastcoefficient)
                    If weight > 0.0# Then liste(lastsymbol & Symbol & "   " & weight & " x " & lastcoefficient) : Symbol = "subT="
                    lastcoefficient = ""
                    weight = elementassign(formula, counter)
                    ' elementassign leaves lastconsumed at the position it stopped at, so the loop
                    ' resumes after the symbol.
                    counter = lastconsumed
                    ' A zero weight means elementassign did not recognise the symbol.
                    If weight = 0.0# Then liste("   Incorrect formula.") : liste(" ") : Display.Text = "" : fulldisplay = "" : Exit Sub

                Case "0" To "9"
                    ' A digit right after "!" has no element or group to count.
                    If counter = 2 Then liste("   Incorrect Formula.") : liste(" ") : Display.Text = "" : fulldisplay = "" : Exit Sub
                    lastcoefficient = lastcoefficient & elements

                Case "."
                    lastcoefficient = lastcoefficient & elements
            End Select
        Next

        liste("------------")
        ' After "@" every level has been folded back into depth 1, so totalweight holds the whole
        ' formula.
        liste("  " & CStr(totalweight) & " g/mol") : liste(" ")
        Display.Text = "" : fulldisplay = ""
        ReDim startweight(2)
    End Sub

End Class
