' Sets up the calculator form at load time and provides helpers that format numbers for display.
' On load it creates the drawing surfaces, seeds default selections and a month-length table, then
' checks several files in the working folder and in a system folder to settle EULA acceptance,
' registration and how many trial days have passed. It reports the outcome through liste and calls
' shutdown("false") on the limited paths. The formatting routines share the fields striing,
' letter, findletter, findposition and runnervalue with findlett and findpos, so a caller sets
' striing and letter first and reads the result field right after the call.
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses a late-bound FileSystemObject to build one string: the upper-cased full path, then the
    ''' created, last-accessed and last-modified dates, joined by "&lt;BR&gt;" so the result reads
    ''' as separate lines in HTML-style text.
    ''' </summary>
    Public Function ShowFileAccessInfo(ByVal filespec)

        Dim fso, f, s
        fso = CreateObject("Scripting.FileSystemObject")
        f = fso.GetFile(filespec)
        s = UCase(f.Path) & "<BR>"
        s = s & "Created: " & f.DateCreated & "<BR>"
        s = s & "Last Accessed: " & f.DateLastAccessed & "<BR>"
        s = s & "Last Modified: " & f.DateLastModified
        ShowFileAccessInfo = s
    End Function

    ''' <summary>
    ''' Writes a dated separator block through liste, then calls ClearList_Click, then stores in
    ''' spath the folder that holds PTarchive.txt, including its trailing separator, for use as a
    ''' prefix in later file paths.
    ''' </summary>
    Private Sub timestamp()
        liste(" ")
        liste("  ---   ---   ---   ---")
        liste(FormatDateTime(Now, DateFormat.GeneralDate))
        liste("  ---   ---   ---   ---")
        liste(" ")
        ClearList_Click(nosender, noargs)
        Dim fs, f3
        fs = CreateObject("Scripting.FileSystemObject")
        f3 = fs.getfile("PTarchive.txt")
        spath = f3.Path
        Dim sp23 As Int16
        sp23 = Len(spath)
        iii = sp23
        ' Scans backwards for the last "/" or "\", so both separators work. For example,
        ' "C:\data\PTarchive.txt" stops at position 8 and leaves spath as "C:\data\". If there is
        ' no separator, spath keeps the full path.
        Do While iii >= 1
            If Mid(spath, iii, 1) = "/" Or Mid(spath, iii, 1) = "\" Then
                spath = Strings.Left(spath, iii) : Exit Do
            End If
            iii = iii - 1
        Loop
    End Sub

    Private Sub Calculator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ver6 As Boolean, gfgfg As Object, xxx As String
        Dim sysfol As String = "C:\windows\system32\"
        ' Both bitmaps take GRbox's size, so the graphics1 window image matches the main plot.
        ' PTgraphics and EXgraphics draw into these images, not onto the controls directly.
        GRbox.Image = New Bitmap(GRbox.Width, GRbox.Height, Imaging.PixelFormat.Format24bppRgb)
        graphics1.myWindow.Image = New Bitmap(GRbox.Width, GRbox.Height, Imaging.PixelFormat.Format24bppRgb)
        PTgraphics = Drawing.Graphics.FromImage(GRbox.Image)
        EXgraphics = Drawing.Graphics.FromImage(graphics1.myWindow.Image)
        ImageFormat = Imaging.ImageFormat.Jpeg
        PTgraphics.Clear(Color.White)
        EXgraphics.Clear(Color.White)
        PTbrush = New SolidBrush(Color.Red)
        PTbrush2 = New SolidBrush(Color.Brown)
        PTtext = New Font(0, 8)
        PTtext2 = New Font(0, 9)

        KeyPreview = True
        'Accepts keyboard events before that of child controls.

        trigfunctionhold = "cos"
        conversionhold = "log"
        constantshold = "pi"
        meanhold = "stat"

        ' Day counts per month, indexed 1 to 12, with index 0 not set. February is fixed at 28 and
        ' this code makes no leap-year adjustment.
        months(1) = 31
        months(2) = 28
        months(3) = 31
        months(4) = 30
        months(5) = 31
        months(6) = 30
        months(7) = 31
        months(8) = 31
        months(9) = 30
        months(10) = 31
        months(11) = 30
        months(12) = 31
        For i = 0 To 10
            memcolor(i) = "dec"
        Next

        ' The compared text includes a leading space, so " 2" matches but "2" does not.
        If Decimalplaces.Text = " 2" Then
            Decimalplaces.BackColor = Color.Thistle
        End If

        ' From here on, any runtime error, such as a missing EULA.rtf or an unreadable file, jumps
        ' to err123. The trial and registration steps after the failing line are then skipped.
        On Error GoTo err123

        Dim aaaaaa, bbbbbb, fso, eeeeee, ffffff, gggggg As Object
        fso = CreateObject("Scripting.FileSystemObject")
        aaaaaa = fso.fileexists("acceptance.txt")
        bbbbbb = fso.fileexists("papertape-archive.txt")
        eeeeee = fso.fileexists(sysfol & "ptc52652453")
        ffffff = fso.fileexists("PTacceptance.txt")
        gggggg = fso.fileexists("PTarchive.txt")
        gfgfg = fso.fileexists(sysfol & "4269459844")
        ' When the marker file exists but the date file does not, today's short date is written
        ' one character per line. Each character's code is raised by 23 plus its 1-based position:
        ' for example, "5" (code 53) in position 1 is written as code 77, "M". Setting gfgfg
        ' afterwards makes the read-back below run.
        If eeeeee = "true" And gfgfg = "false" Then
            Dim afd, bfd, hgy As String, oui As Int16
            afd = Trim(FormatDateTime(Now, DateFormat.ShortDate))
            FileOpen(2, sysfol & "4269459844", OpenMode.Output)
            oui = Len(afd)
            For iii = 1 To oui
                hgy = Mid(afd, iii, 1)
                bfd = Chr(Asc(hgy) + 23 + iii)
                PrintLine(2, bfd)
            Next
            FileClose(2)
            gfgfg = "true"
        End If
        ' Renames the older archive name to PTarchive.txt only when the new name is absent. gggggg
        ' becomes True only if the date file also exists.
        If bbbbbb = True And gggggg = False Then
            Rename("papertape-archive.txt", "PTarchive.txt")
            If gfgfg Then
                gggggg = True
            End If
        End If
        If aaaaaa = True Then Rename("acceptance.txt", "old-acceptance.txt")
        ' PTacceptance.txt is read as comma-delimited fields: the acceptance sentence, the
        ' customer name, then the registration number. Exactly three fields set ver6. Two fields,
        ' or more than three, take the corrupt path and exit the sub.
        If ffffff Then
            ' EXISTS PTacceptance.txt
            FileOpen(1, spath & "PTacceptance.txt", OpenMode.Input)
            Input(1, xxx)
            ' Two capitalisations pass here, but the registered check further down accepts only "I
            ' Accept the Conditions.".
            If xxx = "I accept the conditions." Or xxx = "I Accept the Conditions." Then
                EULA1.EULAaccept.Checked = True : EULA1.EULAdecline.Checked = False
            Else
                ' If the first field is any other text, the EULA dialog is shown. If the user
                ' checks neither option, End stops the application. Otherwise the file is reopened
                ' so that xxx and the following reads start again from the first field.
                FileClose(1)
                ffffff = False
                EULA1.RichTextBox1.LoadFile("EULA.rtf")
                EULA1.ShowDialog()
                If EULA1.EULAaccept.Checked = False And EULA1.EULAdecline.Checked = False Then
                    End
                End If
                shutdown("false")
                FileOpen(1, spath & "PTacceptance.txt", OpenMode.Input)
                Input(1, xxx)
            End If
            ' Reaching the end right after the acceptance line means no registration data, so ver6
            ' stays False and trial rules apply.
            If EOF(1) = True Then
                FileClose(1) : ver6 = False
            Else
                Input(1, CustName) : CustName2 = CustName
                If EOF(1) = False Then
                    Input(1, regnumber) : ver6 = True
                Else
                    ver6 = False : liste("Registration Corrupt.") : liste("Limited Function.")
                    shutdown("false")
                    FileClose() : Exit Sub
                End If
                If EOF(1) = True Then
                    FileClose()
                Else
                    ver6 = False : liste("Registration Corrupt.") : liste("Limited Function.")
                    shutdown("false")
                    FileClose() : Exit Sub
                End If
            End If
        Else
            ' DOES NOT EXIST PTacceptance.txt
            EULA1.RichTextBox1.LoadFile("EULA.rtf")
            ' ffffff is set only when the date file exists, which sends the start-date logic below
            ' to read that file.
            EULA1.ShowDialog()
            If gfgfg Then
                ffffff = True
            End If
        End If
        If gggggg Then
            Call timestamp()
        End If

        Dim fdfg As String
        ' ODT1 becomes the trial start date. It is the decoded date when the date file and
        ' acceptance both hold, the fixed "1/1/1999" when only one of the markers exists, and
        ' today on a first run.
        ODT1 = ""
        If gfgfg Then
            If ffffff Then
                iii = 1 : FileOpen(2, sysfol & "4269459844", OpenMode.Input)
                Do Until EOF(2)
                    Dim wert, ert As String
                    Input(2, wert)
                    ert = Chr(Asc(wert) - 23 - iii)
                    ODT1 = ODT1 & ert
                    iii = iii + 1
                Loop
                FileClose(2)
            Else
                ' Reached when the date file exists but ffffff was cleared by a rejected
                ' acceptance line. Tracing on, the fixed old date gives DAYS of 31 or more, so the
                ' trial-over branch runs.
                ODT1 = "1/1/1999"
            End If
        Else
            ' With no date file, an existing acceptance or archive file also gets the fixed old
            ' date. Only when none of these files exists is today's date written out and used,
            ' which makes DAYS 0.
            If ffffff Or gggggg Then
                ODT1 = "1/1/1999"
            Else
                Dim ikll As Int16, lkop As String, qgbut As String
                fdfg = Trim(FormatDateTime(Now, DateFormat.ShortDate))
                FileOpen(2, sysfol & "4269459844", OpenMode.Output)
                'Opens file for writing. If file does not exist, a new file is created. 
                'The existing file is overwritten.
                'Any data previously in the file is lost.
                ikll = Len(fdfg)
                For iii = 1 To ikll
                    lkop = Mid(fdfg, iii, 1)
                    qgbut = Chr(Asc(lkop) + 23 + iii)
                    PrintLine(2, qgbut)
                Next
                FileClose(2)
                ODT1 = fdfg
            End If
        End If

        mydate = FormatDateTime(Now, DateFormat.ShortDate)
        ' DateDiff parses both date strings under the current culture, so ODT1 must be in the same
        ' short-date form that FormatDateTime produced.
        DAYS = DateDiff("d", ODT1, mydate)
        If Not gggggg Then
            Call timestamp()
        End If
        If ver6 = True Then
            Call checknamenumber() : globalregistered = True
            ' registration is read right after checknamenumber runs. Only the capitalised
            ' acceptance wording hides the advert here; the lower-case variant falls into the
            ' corrupt branch.
            If registration And xxx = "I Accept the Conditions." Then
                Advert.Visible = False
            Else
                liste("Registration Corrupt.")
                liste("Limited Function.") : liste("Re-input Name & Reg Code.")
                shutdown("false")
            End If
        Else
            ' A negative DAYS means the start date is later than today.
            If DAYS < 0 Then
                liste("Registration Corrupt.")
                liste("Limited Function.") : liste("Re-input ID.")
                shutdown("false")
            Else
                Select Case DAYS
                    Case Is >= 31
                        liste("Trial period over.")
                        liste("Limited function.")
                        shutdown("false")
                    Case Is < 31
                        liste("Unregistered version.")
                        ' Remaining days are 31 minus DAYS: for example, DAYS = 10 reports 21.
                        liste(CStr(31 - DAYS * 1) & " of the trial days remain.") : liste("Full Calculator Function.")
                End Select
                liste("---------------")
            End If
        End If

        On Error GoTo 0
        Exit Sub
err123:
        liste("Unknown corruption.")

    End Sub


    ''' <summary>
    ''' With no "E", the value is rounded to Decimalplaces. With an "E", the mantissa is cut, not
    ''' rounded. For example, "1.23456E+05" with 2 places has E at 8 and the point at 2, giving
    ''' rightseg "E+05", leftmet "1.", and result "1.23E+05".
    ''' </summary>
    Private Sub dpforrunner(ByVal displaytext)
        If displaytext <> "" Then
            Dim lll As Integer = 0, statted2 As Integer = 0, leftmet As String = "", rightseg As String = "", areth As Long
            callanswer = 0 : striing = Trim(displaytext) : letter = "E"
            findlett() : callanswer = findletter
            If callanswer = 0 Then
                runnervalue = Math.Round(CDbl(displaytext), CInt(Decimalplaces.Text))
            Else
                'spliting the number into three parts (through decimal place.  the number to the left of the decimal place, the number to the right, and the powers of ten)
                areth = Len(displaytext) : statted2 = findpos2(displaytext, "E") : rightseg = Strings.Right(displaytext, areth - statted2 + 1) : lll = 0 : letter = "."
                findpos() : lll = findposition : leftmet = Strings.Left(displaytext, lll)
                'finding range on right side of decimal place
                If statted2 - lll - 1 < Val(Decimalplaces.Text) Then
                    ' If the mantissa has fewer decimals than requested, the text is kept as it is
                    ' rather than padded.
                    runnervalue = displaytext
                Else
                    runnervalue = leftmet & Mid(displaytext, lll + 1, Val(Decimalplaces.Text)) & rightseg
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs fixdecimal, then maps Decimalplaces 0 through 15 to a scientific pattern with that many
    ''' mantissa decimals. Any other value falls back to one decimal. In "E-00" the exponent shows a
    ''' minus sign only when negative and has at least two digits, so 12345 with 2 places gives
    ''' "1.23E04". The result goes to savver.
    ''' </summary>
    Public Sub formator(ByVal numb)
        Call fixdecimal() : Dim corr As String : corr = Trim(Decimalplaces.Text)
        If corr = "0" Then
            savver = Format(CDbl(numb), "0E-00")
        Else
            If corr = "1" Then
                savver = Format(CDbl(numb), "0.0E-00")
            Else
                If corr = "2" Then
                    savver = Format(CDbl(numb), "0.00E-00")
                Else
                    If corr = "3" Then
                        savver = Format(CDbl(numb), "0.000E-00")
                    Else
                        If corr = "4" Then
                            savver = Format(CDbl(numb), "0.0000E-00")
                        Else
                            If corr = "5" Then
                                savver = Format(CDbl(numb), "0.00000E-00")
                            Else
                                If corr = "6" Then
                                    savver = Format(CDbl(numb), "0.000000E-00")
                                Else
                                    If corr = "7" Then
                                        savver = Format(CDbl(numb), "0.0000000E-00")
                                    Else
                                        If corr = "8" Then
                                            savver = Format(CDbl(numb), "0.00000000E-00")
                                        Else
                                            If corr = "9" Then
                                                savver = Format(CDbl(numb), "0.000000000E-00")
                                            Else
                                                If corr = "10" Then
                                                    savver = Format(CDbl(numb), "0.0000000000E-00")
                                                Else
                                                    If corr = "11" Then
                                                        savver = Format(CDbl(numb), "0.00000000000E-00")
                                                    Else
                                                        If corr = "12" Then
                                                            savver = Format(CDbl(numb), "0.000000000000E-00")
                                                        Else
                                                            If corr = "13" Then
                                                                savver = Format(CDbl(numb), "0.0000000000000E-00")
                                                            Else
                                                                If corr = "14" Then
                                                                    savver = Format(CDbl(numb), "0.00000000000000E-00")
                                                                Else
                                                                    If corr = "15" Then
                                                                        savver = Format(CDbl(numb), "0.000000000000000E-00")
                                                                    Else
                                                                        savver = Format(CDbl(numb), "0.0E-00")
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like dpforrunner but reads Display.Text directly, untrimmed, and locates the "E"
    ''' through findpos instead of findpos2.
    ''' </summary>
    Public Sub remzero()
        Dim lll As Int16 = 0, statted2 As Int16 = 0, leftmet As String = "", rightseg As String = "", areth As Int16, areth2 As Integer
        callanswer = 0 : striing = Display.Text : letter = "E"
        findlett() : callanswer = findletter
        If callanswer = 0 Then
            runnervalue = Math.Round(CDbl(Display.Text), CInt(Decimalplaces.Text))
        Else
            'spliting the number into three parts (through decimal place.  the number to the left of the decimal place, the number to the right, and the powers of ten)
            areth = Len(Display.Text) : statted2 = 0 : letter = "E" : findpos() : statted2 = findposition
            ' Takes the exponent digits after the "E" and its sign character.
            areth2 = Val(Strings.Right(Display.Text, areth - statted2 - 1))
            rightseg = Strings.Right(Display.Text, areth - statted2 + 1) : lll = 0 : letter = "." : findpos() : lll = findposition : leftmet = Strings.Left(Display.Text, lll) 'finding range on right side of decimal place
            If statted2 - lll - 1 < Val(Decimalplaces.Text) Then 'HOLD THE DISPLAY
                runnervalue = Display.Text
            Else
                runnervalue = leftmet & Mid(Display.Text, lll + 1, Val(Decimalplaces.Text)) & rightseg
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped in hex mode. A magnitude of 1E+302 or more replaces the display with "Re-enter." and
    ''' sets goeror to 2, which signals callers to stop. The handler shows "Error", hides ebox and
    ''' sets eror to 1.
    ''' </summary>
    Private Sub check100()
        On Error GoTo err100
        goeror = 0 : If BASEset.Text = "hex" Then Exit Sub
        If Math.Abs(Val(Display.Text)) >= 1E+302 Then
            Display.Text = "Re-enter." : goeror = 2 : Exit Sub
        End If
        On Error GoTo 0
        Exit Sub
err100:
        Display.Text = "Error" : ebox.Visible = "false" : eror = 1
    End Sub

    ''' <summary>
    ''' Runs only when Decimalplaces is not 2. It converts the display with scientificnotation,
    ''' shows ebox only if an "E" is present, and puts into ebox everything after the "E". For
    ''' example, "1.5E+07" gives "+07".
    ''' </summary>
    Private Sub expbox()
        If Val(Decimalplaces.Text) <> 2 Then
            ebox.Visible = False
            Dim areth As Integer
            Call scientificnotation(Display.Text)
            striing = Display.Text
            areth = Len(Display.Text)
            letter = "E"
            findlett()
            callanswer = findletter
            If callanswer = 1 Then
                ebox.Visible = "true"
            End If
            callanswer2 = 0
            letter = "E"
            findpos()
            callanswer2 = findposition
            ebox.Text = Strings.Right(Display.Text, areth - callanswer2)
        End If
    End Sub

End Class
