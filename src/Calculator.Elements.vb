' Turns one element symbol inside a chemical formula string into its atomic weight, for use by the
' Calculator form. A caller passes the formula and the 1-based position of a capital letter.
' elementassign reads that character, looks at the next one for a lowercase second letter, and
' returns the weight. Besides the return value it writes two class-level members: Symbol, which is
' set only when a symbol is recognised, and lastconsumed, which is set on every call. A caller
' scanning a whole formula therefore has to read both right after each call, before the next call
' replaces them.
Imports Microsoft.Win32
Imports System.Drawing.Printing


Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the element symbol that starts at 1-based position readindex of formulastring and returns
    ''' its atomic weight. It also sets Symbol and stores the advanced position in lastconsumed. Both
    ''' parameters are untyped, so they arrive as Object and are converted with CStr and CInt where
    ''' used.
    ''' </summary>
    Function elementassign(ByVal formulastring, ByVal readindex)

        ' Holds the single character at readindex, taken as the first letter of the symbol. The
        ' Select Case below branches on it, with one case for each capital letter that starts a
        ' known symbol.
        Dim element As String
        ' Double keeps every listed digit of the weights, such as 22.989769282 for Na.
        Dim weight As Double
        ' This zero is the return value whenever the character at readindex is not one of the capital
        ' letters listed below, such as a digit, a bracket or a lowercase letter.
        weight = 0

        ' Mid counts from 1, so readindex must be at least 1. When readindex is past the end of the
        ' string, Mid returns an empty string, which matches no Case.
        element = Mid(CStr(formulastring), CInt(readindex), 1)

        ' Each case reads its look-ahead character into its own variable. They are locals, so none
        ' keeps a value from one call to the next.
        Dim symbolV As String
        Dim symbolU As String
        Dim symbolX As String
        Dim symbolS As String
        Dim symbolT As String
        Dim symbolW As String
        Dim symbolaa As String
        Dim symbolab As String
        Dim symbolac As String
        Dim symbolad As String
        Dim symbolae As String
        Dim symbolaf As String
        Dim symbolag As String
        Dim symbolah As String
        Dim symbolai As String
        Dim symbolaj As String
        Dim symbolak As String
        Dim symbolal As String
        Dim symbolam As String
        Dim symbolan As String
        Dim symbolao As String

        ' Matching is on the exact one-character string. A capital letter with no Case here, such
        ' as J or Q, or any other character, leaves weight at 0, leaves Symbol untouched and
        ' leaves readindex unchanged.
        Select Case element

            ' A has no one-letter element here. Symbol is set only when the second letter matches;
            ' otherwise weight stays 0 and Symbol keeps whatever value an earlier call gave it.
            Case "A"
                ' Each look-ahead reads one character past readindex. At the end of the string this
                ' gives an empty string, which matches no branch.
                symbolao = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolao = "c" Then
                    weight = 227.0278  'Ac
                    Symbol = "Ac"
                ElseIf symbolao = "l" Then
                    weight = 26.98153868  'Al
                    Symbol = "Al"
                ElseIf symbolao = "m" Then
                    weight = 243.0614  'Am
                    Symbol = "Am"
                ElseIf symbolao = "r" Then
                    weight = 39.9481  'Ar
                    Symbol = "Ar"
                ElseIf symbolao = "s" Then
                    weight = 74.921602  'As
                    Symbol = "As"
                ElseIf symbolao = "t" Then
                    weight = 209.9871  'At
                    Symbol = "At"
                ElseIf symbolao = "u" Then
                    weight = 196.9665694  'Au
                    Symbol = "Au"
                ElseIf symbolao = "g" Then
                    weight = 107.86822  'Ag
                    Symbol = "Ag"
                End If
                ' This step comes after the If, so it runs whatever the second letter was. For
                ' "Ag" at 1 the result is 107.86822 with lastconsumed 2, and for "AX" at 1 it is
                ' 0, also with lastconsumed 2.
                readindex = readindex + 1

            Case "B"
                ' B is an element in its own right, so its weight and symbol are set first. A
                ' matching second letter then overwrites them. The position moves only in those
                ' branches, so a lone "B" leaves readindex unchanged.
                weight = 10.8117  'B
                Symbol = "B"
                symbolan = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolan = "a" Then
                    weight = 137.3277  'Ba
                    Symbol = "Ba"
                    readindex = readindex + 1
                ElseIf symbolan = "k" Then
                    weight = 247.075  'Bk
                    Symbol = "Bk"
                    readindex = readindex + 1
                ElseIf symbolan = "e" Then
                    weight = 9.0121823  'Be
                    Symbol = "Be"
                    readindex = readindex + 1
                ElseIf symbolan = "i" Then
                    weight = 208.980401  'Bi
                    Symbol = "Bi"
                    readindex = readindex + 1
                ElseIf symbolan = "h" Then
                    weight = 272.138  'Bh
                    Symbol = "Bh"
                    readindex = readindex + 1
                ElseIf symbolan = "r" Then
                    weight = 79.9041  'Br
                    Symbol = "Br"
                    readindex = readindex + 1
                End If

            ' Works like B. For "CO" at 1 the look-ahead reads a capital "O" and no branch
            ' matches, so the result is 12.01078 with lastconsumed 1, leaving the O for the next
            ' call. For "Co" the result is 58.9331955 with lastconsumed 2.
            Case "C"
                weight = 12.01078  'C
                Symbol = "C"
                symbolam = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolam = "d" Then
                    weight = 112.4118  'Cd
                    Symbol = "Cd"
                    readindex = readindex + 1
                ElseIf symbolam = "a" Then
                    weight = 40.0784  'Ca
                    Symbol = "Ca"
                    readindex = readindex + 1
                ElseIf symbolam = "f" Then
                    weight = 251.0796  'Cf
                    Symbol = "Cf"
                    readindex = readindex + 1
                ElseIf symbolam = "e" Then
                    weight = 140.1161  'Ce
                    Symbol = "Ce"
                    readindex = readindex + 1
                ElseIf symbolam = "s" Then
                    weight = 132.90545192  'Cs
                    Symbol = "Cs"
                    readindex = readindex + 1
                ElseIf symbolam = "l" Then
                    weight = 35.4532  'Cl
                    Symbol = "Cl"
                    readindex = readindex + 1
                ElseIf symbolam = "m" Then
                    weight = 247.0704  'Cm
                    Symbol = "Cm"
                    readindex = readindex + 1
                ElseIf symbolam = "r" Then
                    weight = 51.99616  'Cr
                    Symbol = "Cr"
                    readindex = readindex + 1
                ElseIf symbolam = "o" Then
                    weight = 58.9331955  'Co
                    Symbol = "Co"
                    readindex = readindex + 1
                ElseIf symbolam = "u" Then
                    weight = 63.5463  'Cu
                    Symbol = "Cu"
                    readindex = readindex + 1
                End If

            ' D has no default weight and moves the position only on a match. An unmatched "D"
            ' therefore returns 0 with readindex unchanged, unlike A, E and G, which step forward
            ' anyway.
            Case "D"
                symbolal = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolal = "b" Then
                    weight = 268.1255  'Db
                    Symbol = "Db"
                    readindex = readindex + 1
                ElseIf symbolal = "y" Then
                    weight = 162.5001  'Dy
                    Symbol = "Dy"
                    readindex = readindex + 1
                ElseIf symbolal = "s" Then
                    weight = 281.162  'Ds
                    Symbol = "Ds"
                    readindex = readindex + 1
                End If

            ' Works like A: there is no default weight, and the step after the If runs on every
            ' path through this case.
            Case "E"
                symbolak = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolak = "s" Then
                    weight = 252.083  'Es
                    Symbol = "Es"
                ElseIf symbolak = "r" Then
                    weight = 167.2593  'Er
                    Symbol = "Er"
                ElseIf symbolak = "u" Then
                    weight = 151.9641  'Eu
                    Symbol = "Eu"
                End If
                readindex = readindex + 1

            ' F, H, I, K, N, O, P, S and Y all follow the pattern of B. The one-letter weight is
            ' set first, then replaced, and the position advanced, only when the next letter
            ' matches a branch.
            Case "F"
                weight = 18.99840325  'F
                Symbol = "F"
                symbolaj = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolaj = "m" Then
                    weight = 257.0951  'Fm
                    Symbol = "Fm"
                    readindex = readindex + 1
                ElseIf symbolaj = "r" Then
                    weight = 223.0197  'Fr
                    Symbol = "Fr"
                    readindex = readindex + 1
                ElseIf symbolaj = "e" Then
                    weight = 55.8452  'Fe
                    Symbol = "Fe"
                    readindex = readindex + 1
                End If

            Case "G"
                symbolai = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolai = "d" Then
                    weight = 157.253  'Gd
                    Symbol = "Gd"
                ElseIf symbolai = "a" Then
                    weight = 69.7231  'Ga
                    Symbol = "Ga"
                ElseIf symbolai = "e" Then
                    weight = 72.641  'Ge
                    Symbol = "Ge"
                End If
                readindex = readindex + 1

            Case "H"
                weight = 1.007947  'H
                Symbol = "H"
                symbolah = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                ' The order of this ElseIf chain does not change the result, because each branch
                ' tests a different lowercase letter and at most one can match.
                If symbolah = "f" Then
                    weight = 178.492  'Hf
                    Symbol = "Hf"
                    readindex = readindex + 1
                ElseIf symbolah = "a" Then
                    weight = 262  'Ha
                    Symbol = "Ha"
                    readindex = readindex + 1
                ElseIf symbolah = "e" Then
                    weight = 4.0026022  'He
                    Symbol = "He"
                    readindex = readindex + 1
                ElseIf symbolah = "o" Then
                    weight = 164.930322  'Ho
                    Symbol = "Ho"
                    readindex = readindex + 1
                ElseIf symbolah = "g" Then
                    weight = 200.592  'Hg
                    Symbol = "Hg"
                    readindex = readindex + 1
                ElseIf symbolah = "s" Then
                    weight = 277.15  'Hs
                    Symbol = "Hs"
                    readindex = readindex + 1
                End If

            Case "I"
                weight = 126.904473  'I
                Symbol = "I"
                symbolag = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolag = "n" Then
                    weight = 114.8183  'In
                    Symbol = "In"
                    readindex = readindex + 1
                ElseIf symbolag = "r" Then
                    weight = 192.2173  'Ir
                    Symbol = "Ir"
                    readindex = readindex + 1
                End If

            ' K has a single two-letter branch. "Kr" gives 83.7982 with lastconsumed 2, while
            ' "KCl" gives 39.09831 and leaves readindex on the K.
            Case "K"
                weight = 39.09831  'K
                Symbol = "K"
                symbolaf = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolaf = "r" Then
                    weight = 83.7982  'Kr
                    Symbol = "Kr"
                    readindex = readindex + 1
                End If

            ' Works like A, with no default and an unconditional step. Lr and Lw are given the
            ' same weight, 262.1096, so either spelling returns the same number.
            Case "L"
                symbolae = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolae = "a" Then
                    weight = 138.905477  'La
                    Symbol = "La"
                ElseIf symbolae = "r" Then
                    weight = 262.1096  'Lr
                    Symbol = "Lr"
                ElseIf symbolae = "i" Then
                    weight = 6.9412  'Li
                    Symbol = "Li"
                ElseIf symbolae = "u" Then
                    weight = 174.96681  'Lu
                    Symbol = "Lu"
                ElseIf symbolae = "w" Then
                    weight = 262.1096  'Lw
                    Symbol = "Lw"
                End If
                readindex = readindex + 1

            ' M also has no one-letter default. An M followed by anything other than g, n, d, o or
            ' t returns 0 but still moves the position past the next character.
            Case "M"
                symbolad = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolad = "g" Then
                    weight = 24.30506  'Mg
                    Symbol = "Mg"
                ElseIf symbolad = "n" Then
                    weight = 54.9380455  'Mn
                    Symbol = "Mn"
                ElseIf symbolad = "d" Then
                    weight = 258.0984  'Md
                    Symbol = "Md"
                ElseIf symbolad = "o" Then
                    weight = 95.962  'Mo
                    Symbol = "Mo"
                ElseIf symbolad = "t" Then
                    weight = 276.1512  'Mt
                    Symbol = "Mt"
                End If
                readindex = readindex + 1

            Case "N"
                weight = 14.00672  'N
                Symbol = "N"
                symbolac = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolac = "d" Then
                    weight = 144.2423  'Nd
                    Symbol = "Nd"
                    readindex = readindex + 1
                ElseIf symbolac = "e" Then
                    weight = 20.17976  'Ne
                    Symbol = "Ne"
                    readindex = readindex + 1
                ElseIf symbolac = "p" Then
                    weight = 237.0592  'Np
                    Symbol = "Np"
                    readindex = readindex + 1
                ElseIf symbolac = "i" Then
                    weight = 58.69344  'Ni
                    Symbol = "Ni"
                    readindex = readindex + 1
                ElseIf symbolac = "b" Then
                    weight = 92.906382  'Nb
                    Symbol = "Nb"
                    readindex = readindex + 1
                ElseIf symbolac = "o" Then
                    weight = 259.101  'No
                    Symbol = "No"
                    readindex = readindex + 1
                ElseIf symbolac = "a" Then
                    weight = 22.989769282  'Na
                    Symbol = "Na"
                    readindex = readindex + 1
                End If

            ' The only two-letter branch for O is Os. In "OH" the result stays 15.99943 and
            ' readindex stays on the O.
            Case "O"
                weight = 15.99943  'O
                Symbol = "O"
                symbolab = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolab = "s" Then
                    weight = 190.233  'Os
                    Symbol = "Os"
                    readindex = readindex + 1
                End If

            Case "P"
                weight = 30.9737622  'P
                Symbol = "P"
                symbolW = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolW = "b" Then
                    weight = 207.21  'Pb
                    Symbol = "Pb"
                    readindex = readindex + 1
                ElseIf symbolW = "t" Then
                    weight = 195.0849  'Pt
                    Symbol = "Pt"
                    readindex = readindex + 1
                ElseIf symbolW = "u" Then
                    weight = 244.0642  'Pu
                    Symbol = "Pu"
                    readindex = readindex + 1
                ElseIf symbolW = "o" Then
                    weight = 208.9824  'Po
                    Symbol = "Po"
                    readindex = readindex + 1
                ElseIf symbolW = "r" Then
                    weight = 140.907652  'Pr
                    Symbol = "Pr"
                    readindex = readindex + 1
                ElseIf symbolW = "m" Then
                    weight = 144.9127  'Pm
                    Symbol = "Pm"
                    readindex = readindex + 1
                ElseIf symbolW = "a" Then
                    weight = 231.035882  'Pa
                    Symbol = "Pa"
                    readindex = readindex + 1
                ElseIf symbolW = "d" Then
                    weight = 106.421  'Pd
                    Symbol = "Pd"
                    readindex = readindex + 1
                End If

            ' Works like A. For "Rb" at 1 the result is 85.46783 with lastconsumed 2.
            Case "R"
                symbolS = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolS = "a" Then
                    weight = 226.0254  'Ra
                    Symbol = "Ra"
                ElseIf symbolS = "n" Then
                    weight = 222.0176  'Rn
                    Symbol = "Rn"
                ElseIf symbolS = "e" Then
                    weight = 186.2071  'Re
                    Symbol = "Re"
                ElseIf symbolS = "h" Then
                    weight = 102.905502  'Rh
                    Symbol = "Rh"
                ElseIf symbolS = "b" Then
                    weight = 85.46783  'Rb
                    Symbol = "Rb"
                ElseIf symbolS = "u" Then
                    weight = 101.072  'Ru
                    Symbol = "Ru"
                ElseIf symbolS = "f" Then
                    weight = 267.1215  'Rf
                    Symbol = "Rf"
                ElseIf symbolS = "g" Then
                    weight = 280.1645  'Rg
                    Symbol = "Rg"
                End If
                readindex = readindex + 1

            ' For "SO4" at 1 the look-ahead is a capital "O", so the result is 32.0655 with
            ' lastconsumed 1. For "Sn" the result is 118.7107 with lastconsumed 2.
            Case "S"
                weight = 32.0655  'S
                Symbol = "S"
                symbolT = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolT = "e" Then
                    weight = 78.963  'Se
                    Symbol = "Se"
                    readindex = readindex + 1
                ElseIf symbolT = "i" Then
                    weight = 28.08553  'Si
                    Symbol = "Si"
                    readindex = readindex + 1
                ElseIf symbolT = "r" Then
                    weight = 87.621  'Sr
                    Symbol = "Sr"
                    readindex = readindex + 1
                ElseIf symbolT = "m" Then
                    weight = 150.362  'Sm
                    Symbol = "Sm"
                    readindex = readindex + 1
                ElseIf symbolT = "c" Then
                    weight = 44.9559126  'Sc
                    Symbol = "Sc"
                    readindex = readindex + 1
                ElseIf symbolT = "b" Then
                    weight = 121.75  'Sb
                    Symbol = "Sb"
                    readindex = readindex + 1
                ElseIf symbolT = "n" Then
                    weight = 118.7107  'Sn
                    Symbol = "Sn"
                    readindex = readindex + 1
                ElseIf symbolT = "g" Then
                    weight = 271.1335  'Sg
                    Symbol = "Sg"
                    readindex = readindex + 1
                End If

            ' Works like A. For "Ti" at 1 the result is 47.8671, and the step after the If makes
            ' lastconsumed 2.
            Case "T"
                symbolaa = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolaa = "a" Then
                    weight = 180.947882  'Ta
                    Symbol = "Ta"
                ElseIf symbolaa = "c" Then
                    weight = 97.9072  'Tc
                    Symbol = "Tc"
                ElseIf symbolaa = "e" Then
                    weight = 127.603  'Te
                    Symbol = "Te"
                ElseIf symbolaa = "b" Then
                    weight = 158.925352  'Tb
                    Symbol = "Tb"
                ElseIf symbolaa = "l" Then
                    weight = 204.38332  'Tl
                    Symbol = "Tl"
                ElseIf symbolaa = "h" Then
                    weight = 232.038062  'Th
                    Symbol = "Th"
                ElseIf symbolaa = "m" Then
                    weight = 168.934212  'Tm
                    Symbol = "Tm"
                ElseIf symbolaa = "i" Then
                    weight = 47.8671  'Ti
                    Symbol = "Ti"
                End If
                readindex = readindex + 1

            ' U, V and W do no look-ahead here. They always return their one-letter weight and
            ' leave readindex where it was, even when a lowercase letter follows.
            Case "U"
                weight = 238.02891  'U
                Symbol = "U"

            Case "V"
                weight = 50.94151  'V
                Symbol = "V"

            Case "W"
                weight = 183.841  'W
                Symbol = "W"

            ' X has one branch, Xe. Because the step runs on every path, an X followed by anything
            ' else returns 0, with lastconsumed one past the X.
            Case "X"
                symbolX = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolX = "e" Then
                    weight = 131.2936  'Xe
                    Symbol = "Xe"
                End If
                readindex = readindex + 1

            ' Y sets its one-letter weight, 88.905852, first. Only "Yb" replaces it and moves the
            ' position forward.
            Case "Y"
                weight = 88.905852  'Y
                Symbol = "Y"
                symbolU = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolU = "b" Then
                    weight = 173.0545  'Yb
                    Symbol = "Yb"
                    readindex = readindex + 1
                End If

            ' Works like A. "Zn" at 1 gives 65.382 with lastconsumed 2, and "Zr" gives 91.2242.
            Case "Z"
                symbolV = Mid(CStr(formulastring), CInt(readindex + 1), 1)
                If symbolV = "n" Then
                    weight = 65.382  'Zn
                    Symbol = "Zn"
                ElseIf symbolV = "r" Then
                    weight = 91.2242  'Zr
                    Symbol = "Zr"
                End If
                readindex = readindex + 1

        End Select

        ' readindex is passed ByVal, so the increments above never reach the caller's variable. The
        ' advanced position leaves the function only through this assignment. It points at the
        ' last character consumed, not the one after it. For "NaCl" starting at 1 it is 2, and for
        ' "H2O" starting at 1 it stays 1, so the caller still has to step forward by one.
        lastconsumed = readindex

        ' Assigning to the function name sets the return value. The function has no As clause, so
        ' the Double comes back to the caller as Object.
        elementassign = weight

    End Function


End Class
