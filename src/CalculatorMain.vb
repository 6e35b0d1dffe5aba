' Handles menu actions on the calculator form in four groups: choosing a trig function, switching
' the menu's controls on or off together, registering, and loading or saving the graph image. Each
' trig handler writes its function label into both trigfunction.Text and trigfunctionhold and then
' runs the shared trigfunction_Click. shutdown sets one Enabled value on the listed controls and
' keeps that value in dissen. Register_Click calls shutdown("true") only after checknamenumber
' leaves registration True. The image handlers read and write GRbox.Image and report each outcome
' through liste.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms

Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' trigfunctionhold is set before the shared handler runs, so both the label and the field hold
    ''' the chosen function. The call passes the fields nosender and noargs, not this event's sender and
    ''' e.
    ''' </summary>
    Private Sub TANone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TANone.Click
        trigfunction.Text = "tan-1"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    ''' <summary>
    ''' These handlers differ from the tan-1 handler only in the label string, so a new function
    ''' needs one more handler with the same three lines.
    ''' </summary>
    Private Sub SINH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SINH.Click
        trigfunction.Text = "sinh"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub COSH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles COSH.Click
        trigfunction.Text = "cosh"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub TANH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TANH.Click
        trigfunction.Text = "tanh"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub SINHone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SINHone.Click
        trigfunction.Text = "snh-1"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub COSHone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles COSHone.Click
        trigfunction.Text = "csh-1"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub TANHone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TANHone.Click
        trigfunction.Text = "tnh-1"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub SEC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SEC.Click
        trigfunction.Text = "sec"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub CSC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSC.Click
        trigfunction.Text = "csc"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub COT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles COT.Click
        trigfunction.Text = "cot"
        trigfunctionhold = trigfunction.Text
        trigfunction_Click(nosender, noargs)
    End Sub

    ''' <summary>
    ''' Every assignment below uses the one argument, so after a call all listed items share a
    ''' single Enabled state. Some items appear twice, which only repeats the same value.
    ''' </summary>
    Sub shutdown(ByVal disen)
        ' dissen holds a copy of the last value passed in, set before any control changes.
        dissen = disen
        ' disen is untyped, so a string such as "true" is converted to Boolean at each assignment.
        ' A value that cannot convert throws here, after dissen has already changed and before any
        ' control does.
        AssignXfactor.Enabled = disen
        SaveImage.Enabled = disen
        SaveImageAs.Enabled = disen
        ClearShadingLimits.Enabled = disen
        DisplaybyPieChart.Enabled = disen
        BarGraph.Enabled = disen
        DisplayBARGRAPH.Enabled = disen
        SimpleXY.Enabled = disen
        NextXY.Enabled = disen
        AssignXfactor.Enabled = disen
        AssignLowerX.Enabled = disen
        AssignUpperX.Enabled = disen
        DisplayData.Enabled = disen
        Bttni.Enabled = disen
        BttnP.Enabled = disen
        Exponentiation.Enabled = disen
        Power.Enabled = disen
        MolecularWt.Enabled = disen
        givenYsolveforX.Enabled = disen
        TimeStampPostLabel.Enabled = disen
        USAdollar.Enabled = disen
        EuropeanEuro.Enabled = disen
        ChineseYuan.Enabled = disen
        BritishPound.Enabled = disen
        Japan.Enabled = disen
        BrazilianDollar.Enabled = disen
        IndianRupees.Enabled = disen
        nonCurrency.Enabled = disen
        squareroot.Enabled = disen
        percent.Enabled = disen
        OP.Enabled = disen
        CP.Enabled = disen
        konstant.Enabled = disen
        submemory.Enabled = disen
        addmemory.Enabled = disen
        Summation.Enabled = disen
        Mean2.Enabled = disen
        Variance2.Enabled = disen
        Median2.Enabled = disen
        Mode2.Enabled = disen
        StandarddDev.Enabled = disen
        Rootmeansquare.Enabled = disen
        UserDefFunc.Enabled = disen
        LinRegression.Enabled = disen
        UDF2col.Enabled = disen
        MulRegression.Enabled = disen
        LoadMatrix.Enabled = disen
        GRMean.Enabled = disen
        GRVariance.Enabled = disen
        GRStdDev.Enabled = disen
        GRrms.Enabled = disen
        GRMedian.Enabled = disen
        GRMode.Enabled = disen
        Line.Enabled = disen
        Quadratic.Enabled = disen
        Cubic.Enabled = disen
        Quartic.Enabled = disen
        Quintic.Enabled = disen
        hexic.Enabled = disen
        Logarithmic.Enabled = disen
        Log10.Enabled = disen
        lorentzian1.Enabled = disen
        lorentzian2.Enabled = disen
        lorentzian3.Enabled = disen
        Gaussian.Enabled = disen
        ToEntryBlock.Enabled = disen
        Quadratic2.Enabled = disen
        Cubic2.Enabled = disen
        Line2.Enabled = disen
        Plane2.Enabled = disen
        Bessel2.Enabled = disen
        MenuItem9.Enabled = disen
        CashFlow.Enabled = disen
        BondPrice.Enabled = disen
        DaysBetweenDates.Enabled = disen
        DateFromDays.Enabled = disen
        DayOfWeek.Enabled = disen
        SLdepreciation.Enabled = disen
        SumYearsDeprec.Enabled = disen
        decliningbalance.Enabled = disen
        DecBalvSL.Enabled = disen
        Meangroup2.Enabled = disen
        VarianceGroup2.Enabled = disen
        StdDevGroup2.Enabled = disen
        RMSgroup2.Enabled = disen
        mediangroup2.Enabled = disen
        modegroup2.Enabled = disen
        NormalCurve.Enabled = disen
        parabola.Enabled = disen
        UserCurve.Enabled = disen
        FutureValue.Enabled = disen
        PresentValue2.Enabled = disen
        InterestSingleValue2.Enabled = disen
        PeriodSingleValue2.Enabled = disen
        MortgagePayment2.Enabled = disen
        MaxLoan.Enabled = disen
        MaxInterest.Enabled = disen
        MaxPeriods.Enabled = disen
        Amortize2.Enabled = disen
        AnnuityFuture2.Enabled = disen
        ReqPayment2.Enabled = disen
        Intfutvalann2.Enabled = disen
        FVperiods2.Enabled = disen
        Apresvalue2.Enabled = disen
        MaxWithdrawal2.Enabled = disen
        interestannuities2.Enabled = disen
        PVperiods2.Enabled = disen
        FunctionSender.Enabled = disen
        BASEset.Enabled = disen
        CallArchive.Enabled = disen
        LoadMemoryfrom.Enabled = disen
        SaveMemoryTo.Enabled = disen
        multipleregression.Enabled = disen
        regression.Enabled = disen
        selectMem.Enabled = disen
        memdown.Enabled = disen
        pickmem.Enabled = disen
        EarthGrav.Enabled = disen
        AMU.Enabled = disen
        Avogadro.Enabled = disen
        Boltzman.Enabled = disen
        Electron.Enabled = disen
        Coulomb.Enabled = disen
        Permit.Enabled = disen
        MassElec.Enabled = disen
        Faraday.Enabled = disen
        GasConst2.Enabled = disen
        GasConst1.Enabled = disen
        GravConst.Enabled = disen
        mu0.Enabled = disen
        natloge.Enabled = disen
        Neutron.Enabled = disen
        pipipi.Enabled = disen
        Planck.Enabled = disen
        Proton.Enabled = disen
        Light.Enabled = disen
        Randnum.Enabled = disen
        RandomLetters.Enabled = disen
        Rydberg.Enabled = disen
        Log.Enabled = disen
        Ln.Enabled = disen
        etox.Enabled = disen
        TentoX.Enabled = disen
        degFtoC.Enabled = disen
        degCtoF.Enabled = disen
        degCtoK.Enabled = disen
        KtodegC.Enabled = disen
        Factorial.Enabled = disen
        MTRStoFT.Enabled = disen
        FTtoMTRS.Enabled = disen
        LTRStoQRTS.Enabled = disen
        QRTStoLTRS.Enabled = disen
        KGtoLBS.Enabled = disen
        LBStoKG.Enabled = disen
        DEGtoRAD.Enabled = disen
        RADtoDEG.Enabled = disen
        CALtoJLE.Enabled = disen
        JLEtoCAL.Enabled = disen
        ATMtoPAS.Enabled = disen
        PAStoATM.Enabled = disen
        DECtoMinSec.Enabled = disen
        Conversion_Renamed.Enabled = disen
        constants_Renamed.Enabled = disen
        ConversionAdv.Enabled = disen
        conversionreverse.Enabled = disen
        cnstadv.Enabled = disen
        cnstntreverse.Enabled = disen
        Interest.Enabled = disen
        SIN.Enabled = disen
        COS.Enabled = disen
        TAN.Enabled = disen
        SINone.Enabled = disen
        COSone.Enabled = disen
        TANone.Enabled = disen
        SEC.Enabled = disen
        CSC.Enabled = disen
        COT.Enabled = disen
        COSH.Enabled = disen
        SINH.Enabled = disen
        TANH.Enabled = disen
        SINHone.Enabled = disen
        COSHone.Enabled = disen
        TANHone.Enabled = disen
        ' The trig handlers and trigfunction are in this list too, so a call with False also
        ' blocks the trig path.
        trigfunction.Enabled = disen
        trigonometry.Enabled = disen
        trigback.Enabled = disen
        Loadload.Enabled = disen
        SaveMemory.Enabled = disen
        Exit2.Enabled = disen
        mean.Enabled = disen
        JulianDates.Enabled = disen
        PrimeNumber.Enabled = disen
        ythpower.Enabled = disen
        inverse.Enabled = disen
        X2function.Enabled = disen
        squareroot.Enabled = disen
        percent.Enabled = disen
    End Sub

    Private Sub Register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Register.Click
        registerblock1.ShowDialog()
        ' ShowDialog is modal, so the tags are read only after the dialog closes. A blank
        ' Cancelbutton.Tag is taken to mean the user did not cancel.
        If registerblock1.Cancelbutton.Tag = "" Then
            If registerblock1.Register.Tag = "" Or registerblock1.NameBox.Text = "" Then
                liste("Blank entries.")
                liste("No Registration.")
                Exit Sub
            End If
            ' The name is trimmed before use, so surrounding spaces typed in the dialog do not
            ' affect the check or the acceptance file.
            CustName = Trim(registerblock1.NameBox.Text)
            CustName2 = CustName
            regnumber = Trim(registerblock1.Register.Tag)
            liste("Registration for:")
            liste(CustName)

            ' checknamenumber takes no arguments, and the outcome is read from registration
            ' straight after it returns.
            Call checknamenumber()
            If registration = True Then
                globalregistered = True
                liste(" ")
                liste("Registration Sucessful.")
                liste("Thank you for your support.")
                liste("All functions operative.")
                liste(" ")
                Display.Text = "Thank You!"
                Advert.Visible = False
                ' Passing the string "true" relies on shutdown's conversion to Boolean and
                ' re-enables every control in its list.
                shutdown("true")
                ' OpenMode.Output creates the file or overwrites it, so only the latest acceptance
                ' is kept. It holds three lines: the acceptance text, the name and the code.
                FileOpen(1, spath & "PTacceptance.txt", OpenMode.Output)
                PrintLine(1, "I Accept the Conditions.")
                PrintLine(1, CustName2)
                PrintLine(1, regnumber)
                ' FileClose with no arguments closes every file opened through FileOpen, not only
                ' file number 1.
                FileClose()
            Else
                liste("     No Registration.")
                liste("Check name and code.")
                Display.Text = "Check code."
            End If
        End If
        ' Clearing the cancel tag lets the next ShowDialog start as not cancelled, whichever
        ' button closed this one.
        registerblock1.Cancelbutton.Tag = ""
    End Sub

    Private Sub LoadLastImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadLastImage.Click
        Dim newimage As Image
        ' Nothing is loaded unless the user confirms a file, and the refresh below still runs in
        ' that case.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' A file that is missing or not a readable image throws here. GRbox then keeps its
                ' previous image, and "no luck." is listed.
                newimage = Image.FromFile(OpenFileDialog1.FileName)
                GRbox.Image = newimage
                GRbox.Refresh()
                liste("image loaded.")
            Catch ex As Exception
                liste("no luck.")
            End Try
        End If
        ' The box is refreshed on every path, including cancel and failure.
        GRbox.Refresh()
    End Sub

    Private Sub SaveImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveImage.Click
        Dim dt, s As String
        ' The GeneralDate text contains slashes, colons and spaces, which are replaced below so
        ' that the whole string can serve as a file name.
        dt = FormatDateTime(Now, DateFormat.GeneralDate)
        s = "Image-" & dt
        x = Len(s)
        ' The loop starts at the third character. The fixed prefix "Image-" contains none of the
        ' replaced characters, so starting there changes nothing.
        For j = 3 To x
            If Mid$(s, j, 1) = "/" Or Mid$(s, j, 1) = ":" Or Mid$(s, j, 1) = " " Then
                ' The Mid$ statement swaps one character in place without changing the length, so
                ' x stays valid. For example, "Image-1/2 3:4" becomes "Image-1-2-3-4".
                Mid$(s, j, 1) = "-"
            End If
        Next j
        Try
            ' The path is relative, so the file goes to the current working directory. The name
            ' always ends in ".jpg" whatever format ImageFormat names. Two saves that format to
            ' the same time write to the same name. If GRbox.Image is Nothing, this line throws
            ' and neither copy is saved.
            GRbox.Image.Save(s & ".jpg", ImageFormat)
            ' LastImage.jpg is overwritten on each successful save and is skipped when the
            ' timestamped save has already failed.
            GRbox.Image.Save("LastImage.jpg", ImageFormat)
            liste(s & ".jpg")
            liste("")
        Catch ex As Exception
            ' A failure in either save reaches this line, so "no luck" does not say which copy, if
            ' any, was written.
            liste("no luck")
        End Try
    End Sub

End Class
