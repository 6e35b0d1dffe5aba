' Evaluates a family of curve models at a point x: sine, cosine, power, exponential, two
' logarithms, polynomials up to sixth degree, Gaussians and Lorentzians. It also wires menu items
' into the calculator's shared state. Each fit menu item passes a model key, a display string and
' a parameter-letter list to storedfunction. That method resets the form-level fit fields, writes
' a header through liste and prompts for parameter A. The constant, conversion and trig items each
' store a caption in a button's Text and in a matching hold field, then call that button's Click
' handler directly, so the handler reads the choice from shared fields rather than from its
' arguments. checkthehold walks paramvaluehold cyclically over 1..totalparams, the count
' storedfunction takes from the letter list.
Option Strict Off
Option Explicit On
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starting at index kj, each entry of paramvaluehold that is nonzero is decremented by one and
    ''' skipped; the first index found at zero is returned. Example: totalparams=3, kj=3,
    ''' paramvaluehold(3)=1, paramvaluehold(1)=0: entry 3 drops to 0, kj becomes 4, wraps to 1,
    ''' entry 1 is zero, so 1 is returned. kj is passed ByVal, so the caller's variable keeps its
    ''' value and only the return value carries the new index.
    ''' </summary>
    Public Function checkthehold(ByVal kj)
        ' While converts the stored value to Boolean, so any nonzero count keeps the walk going,
        ' not just a value of 1.
        While paramvaluehold(kj)
            paramvaluehold(kj) = paramvaluehold(kj) - 1
            kj = kj + 1
            ' The wrap keeps kj in 1..totalparams, so parameter indexes here are 1-based and index
            ' 0 is never visited once the walk has moved past the starting index.
            If kj > totalparams Then kj = 1
        End While

        checkthehold = kj
    End Function
    ''' <summary>
    ''' Parameters without an As clause are Object under Option Strict Off, so the arithmetic in
    ''' these evaluators is resolved at run time. The result is a*sin(b*x+c)+d with the angle in
    ''' radians; for a=2, b=1, c=0, d=1, x=0 it gives 1.
    ''' </summary>
    Public Function sinvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal x)
        sinvalue = (a * Math.Sin((b * x) + c)) + d
    End Function
    ''' <summary>
    ''' Same shape as sinvalue with Math.Cos; for a=2, b=1, c=0, d=1, x=0 it gives 2*1+1=3.
    ''' </summary>
    Public Function cosvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal x)
        cosvalue = (a * Math.Cos((b * x) + c)) + d
    End Function
    ''' <summary>
    ''' The ^ operator works in Double, so a fractional b with negative x yields NaN rather than an
    ''' error. For a=3, b=0.5, x=4 it gives 3*2=6.
    ''' </summary>
    Public Function powervalue(ByVal a, ByVal b, ByVal x)
        powervalue = a * (x ^ b)
    End Function
    ''' <summary>
    ''' The base is b and the exponent is x; for a=2, b=3, x=2 it gives 2*9=18.
    ''' </summary>
    Public Function exponenvalue(ByVal a, ByVal b, ByVal x)
        exponenvalue = a * (b ^ x)
    End Function
    ''' <summary>
    ''' Same form as natlogvalue, a*log(x)+b, but the logarithm comes from getLOG instead of
    ''' Math.Log.
    ''' </summary>
    Public Function logvalue(ByVal a, ByVal b, ByVal x)
        logvalue = (a * getLOG(x)) + b
    End Function
    ''' <summary>
    ''' Math.Log is the natural logarithm: x=0 gives negative infinity and negative x gives NaN. For
    ''' a=2, b=1, x=e it gives 3.
    ''' </summary>
    Public Function natlogvalue(ByVal a, ByVal b, ByVal x)
        natlogvalue = (a * Math.Log(x)) + b
    End Function
    ''' <summary>
    ''' For a=2, b=1, x=3 it gives 7.
    ''' </summary>
    Public Function linevalue(ByVal a, ByVal b, ByVal x)
        linevalue = (a * x) + b
    End Function
    ''' <summary>
    ''' For a=1, b=-3, c=2, x=1 it gives 1-3+2=0, a root of that parabola.
    ''' </summary>
    Public Function parabolavalue(ByVal a, ByVal b, ByVal c, ByVal x)
        parabolavalue = (a * (x ^ 2)) + (b * x) + c
    End Function
    ''' <summary>
    ''' For a=1, b=0, c=0, d=-8, x=2 it gives 8-8=0.
    ''' </summary>
    Public Function cubicvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal x)
        cubicvalue = (a * (x ^ 3)) + (b * (x ^ 2)) + (c * x) + d
    End Function
    ''' <summary>
    ''' The coefficient after d is named f, not e, matching the letter list ABCDF in Quartic_Click;
    ''' every letter list in this class skips E.
    ''' </summary>
    Public Function quarticvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal f, ByVal x)
        quarticvalue = (a * (x ^ 4)) + (b * (x ^ 3)) + (c * (x ^ 2)) + (d * x) + f
    End Function
    ''' <summary>
    ''' Six coefficients, highest power first, matching the six letters ABCDFG passed by
    ''' Quintic_Click.
    ''' </summary>
    Public Function quinticvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal f, ByVal g, ByVal x)
        quinticvalue = (a * (x ^ 5)) + (b * (x ^ 4)) + (c * (x ^ 3)) + (d * (x ^ 2)) + (f * x) + g
    End Function
    ''' <summary>
    ''' Seven coefficients matching the letter list ABCDFGH, so totalparams is 7 for this model.
    ''' </summary>
    Public Function hexicvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal f, ByVal g, ByVal h, ByVal x)
        hexicvalue = (a * (x ^ 6)) + (b * (x ^ 5)) + (c * (x ^ 4)) + (d * (x ^ 3)) + (f * (x ^ 2)) + (g * x) + h
    End Function
    ''' <summary>
    ''' Sum of two Gaussian terms, each of the form a*e^(-(x-b)^2/c), with the literal
    ''' 2.71828182845905 as e. Each term equals its own height (a or d) at its centre (b or f),
    ''' where the exponent is zero. c and g divide the squared distance directly, so they are not
    ''' standard deviations.
    ''' </summary>
    Public Function twoguassianvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal f, ByVal g, ByVal x)
        twoguassianvalue = (a * (2.71828182845905 ^ (-((x - b) ^ 2) / c))) + (d * (2.71828182845905 ^ (-((x - f) ^ 2) / g)))
    End Function
    ''' <summary>
    ''' Example: a=5, b=2, c=4, x=4 gives (4-2)^2/4=1, then e^-1 is about 0.3679, so the result is
    ''' about 1.839.
    ''' </summary>
    Public Function gaussianvalue(ByVal a, ByVal b, ByVal c, ByVal x)
        gaussianvalue = (a * (2.71828182845905 ^ (-((x - b) ^ 2) / c)))
    End Function
    ''' <summary>
    ''' The peak sits at x=b with height a/c. For a=6, b=1, c=2, x=1 it gives 3; at x=3 it gives
    ''' 6/(4+2)=1.
    ''' </summary>
    Public Function onelorentzianvalue(ByVal a, ByVal b, ByVal c, ByVal x)
        onelorentzianvalue = (a / (((x - b) ^ 2) + c))
    End Function
    ''' <summary>
    ''' Two independent Lorentzian terms, a/b/c and d/f/g, added together; six parameters match the
    ''' letter list ABCDFG.
    ''' </summary>
    Public Function twolorentzianvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal f, ByVal g, ByVal x)
        twolorentzianvalue = (a / (((x - b) ^ 2) + c)) + (d / (((x - f) ^ 2) + g))
    End Function
    ''' <summary>
    ''' Three Lorentzian terms use nine parameters (a to j without e), which matches the nine
    ''' letters ABCDFGHIJ passed by lorentzian3_Click.
    ''' </summary>
    Public Function threelorentzianvalue(ByVal a, ByVal b, ByVal c, ByVal d, ByVal f, ByVal g, ByVal h, ByVal i, ByVal j, ByVal x)
        threelorentzianvalue = (a / (((x - b) ^ 2) + c)) + (d / (((x - f) ^ 2) + g)) + (h / (((x - i) ^ 2) + j))
    End Function
    Private Sub lorentzian3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lorentzian3.Click

        ' The letter list has nine characters, so storedfunction sets totalparams to 9 for this
        ' model.
        Call storedfunction("lorentzian3", "(A/(B+(C*(x^2))))+[*D*F*G*]+[*H*I*J*] =", "ABCDFGHIJ")
    End Sub
    Private Sub lorentzian2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lorentzian2.Click
        ' The display string is only echoed to the list; the letter string sets the parameter
        ' count, here 6.
        Call storedfunction("lorentzian2", "A/(((x-B)^2)+C)+D/(((x-F)^2)+G)=", "ABCDFG")
    End Sub
    Private Sub lorentzian1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lorentzian1.Click
        Call storedfunction("lorentzian1", "A/(((x-B)^2)+C)=", "ABC")
    End Sub
    Private Sub Gaussian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gaussian.Click
        ' The first argument becomes myfunction, so the key string here is what later code sees as
        ' the chosen model, not the menu item's name.
        Call storedfunction("gaussian", "A*(e^(-(((x-B)^2)/C)))", "ABC")
    End Sub
    Private Sub hexic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hexic.Click
        Call storedfunction("hexic", "A*(x^6)+(B*(x^5))+(C*(x^4))+(D*(x^3))+(F*(x^2))+(G*x)+H=", "ABCDFGH")
    End Sub
    Private Sub Quintic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quintic.Click
        Call storedfunction("quintic", "A*(x^5)+(B*(x^4))+(C*(x^3))+(D*(x^2))+(F*x)+G=", "ABCDFG")
    End Sub
    Private Sub Quartic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quartic.Click
        Call storedfunction("quartic", "A*(x^4)+(B*(x^3))+(C*(x^2))+(D*x)+F=", "ABCDF")
    End Sub
    Private Sub Cubic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cubic.Click
        Call storedfunction("cubic", "A*(x^3))+(B*(x^2))+(C*x)+D=", "ABCD")
    End Sub
    Private Sub Quadratic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quadratic.Click
        Call storedfunction("quadratic", "A*(x^2)+(B*x)+C=", "ABC")
    End Sub
    Private Sub Line_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Line.Click
        Call storedfunction("line", "(A*x)+B=", "AB")
    End Sub
    Private Sub Logarithmic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Logarithmic.Click
        ' The natural-log item passes the key "natlog", and the base-10 item below passes
        ' "logbase10"; each key string is what storedfunction stores in myfunction.
        Call storedfunction("natlog", "A*lnx+B=", "AB")
    End Sub
    Private Sub Log10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log10.Click
        Call storedfunction("logbase10", "A*logx+B=", "AB")
    End Sub
    Private Sub Exponentiation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exponentiation.Click
        ' Both exponential-style items take two parameters, so totalparams is 2 for each of them.
        Call storedfunction("exponen", "A*(B^x)=", "AB")
    End Sub
    Private Sub Power_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Power.Click
        Call storedfunction("power", "A*(x^B)=", "AB")
    End Sub
    Private Sub coseqn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coseqn.Click
        Call storedfunction("cos", "A*((cos(B*x)+C)+D=", "ABCD")
    End Sub
    Private Sub sineqn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sineqn.Click
        ' Sine and cosine both pass four letters ABCD, matching the four coefficients of sinvalue
        ' and cosvalue.
        Call storedfunction("sin", "A*((sin(B*x)+C)+D=", "ABCD")
    End Sub
    ''' <summary>
    ''' Puts the form into fit mode for one stored model: it records the model key and parameter
    ''' letters, resets the counters and prompts for the first parameter. Nothing is evaluated here;
    ''' the values of the parameters are entered afterwards.
    ''' </summary>
    Public Sub storedfunction(ByVal name, ByVal calculation, ByVal plist)
        converge = 400
        ' myfunction must be set before the header lines, because the second liste call prints it.
        myfunction = name
        lockouta = 1
        ' A new fit sizes its arrays again for its own parameters.
        soslock = 0
        Call liste("Fit Data to Stored Function:")
        Call liste(" " + myfunction + "")
        Call liste(calculation)
        paramlist = plist
        ' Len counts the letters, e.g. "ABCDFG" gives 6, and that count bounds the wrap in
        ' checkthehold.
        totalparams = Len(plist)
        ' Both counters restart at 1 for each new fit, whatever value a previous fit left in them.
        iii = 1
        fitstep = 1


        ' Every letter list in this class starts with A, so the first prompt is always for A.
        Display.Text = "Input A"
        ' operationexecute and decimalcount are reset together with the prompt, so entry of the
        ' first parameter starts from the same state on every fit.
        operationexecute = 1
        decimalcount = 0

    End Sub
#Region "constants"
    ''' <summary>
    ''' Every constant entry follows the same order. It sets the button caption, copies it into
    ''' constantshold, then calls constants_Renamed_Click directly with nosender and noargs as sender and
    ''' event arguments. nosender is an Integer and starts at 0, and noargs is an Object that starts as
    ''' Nothing.
    ''' </summary>
    Private Sub mu0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mu0.Click
        ' The hold copy is read back from the Text just assigned, so caption and constantshold are
        ' always the same string when the handler runs.
        constants_Renamed.Text = "mu0"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub pipipi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pipipi.Click
        constants_Renamed.Text = "pi"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Planck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Planck.Click

        constants_Renamed.Text = "h"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Avogadro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Avogadro.Click

        constants_Renamed.Text = "mol"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub natloge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles natloge.Click
        constants_Renamed.Text = "e"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Light_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Light.Click

        constants_Renamed.Text = "c"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub GravConst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GravConst.Click

        constants_Renamed.Text = "G"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Boltzman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Boltzman.Click

        constants_Renamed.Text = "k"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub GasConst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasConst1.Click

        constants_Renamed.Text = "R"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub GasConst2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasConst2.Click

        ' "R" and "R2" are separate keys, so the two gas-constant items reach the handler as
        ' different choices.
        constants_Renamed.Text = "R2"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Coulomb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Coulomb.Click

        constants_Renamed.Text = "Coulomb"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Electron_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Electron.Click

        constants_Renamed.Text = "electron"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub MassElec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MassElec.Click

        constants_Renamed.Text = "masselec"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub AMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AMU.Click

        constants_Renamed.Text = "amu"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Permit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Permit.Click

        constants_Renamed.Text = "permit"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub EarthGrav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EarthGrav.Click

        constants_Renamed.Text = "earthgrav"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Proton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Proton.Click

        constants_Renamed.Text = "proton"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Neutron_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Neutron.Click

        constants_Renamed.Text = "neutron"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Randnum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Randnum.Click

        ' Random-value items take the same path as the physical constants: only the key string in
        ' constantshold differs.
        constants_Renamed.Text = "rand"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub RandomLetters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomLetters.Click

        constants_Renamed.Text = "randL"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Rydberg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rydberg.Click

        constants_Renamed.Text = "rydberg"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Faraday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Faraday.Click

        constants_Renamed.Text = "faraday"
        constantshold = constants_Renamed.Text

        Call constants_Renamed_Click(nosender, noargs)
    End Sub
#End Region

#Region "Conversion"

    ''' <summary>
    ''' The conversion items follow the same order as the constants: caption into
    ''' Conversion_Renamed.Text, then a copy into conversionhold, then a direct call of
    ''' Conversion_Renamed_Click with nosender and noargs.
    ''' </summary>
    Private Sub Log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log.Click
        Conversion_Renamed.Text = "log"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Ln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ln.Click
        Conversion_Renamed.Text = "ln"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub TentoX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TentoX.Click
        Conversion_Renamed.Text = "10^"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub etox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles etox.Click
        Conversion_Renamed.Text = "e^"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub Factorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Factorial.Click
        Conversion_Renamed.Text = "n!"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub degFtoC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles degFtoC.Click
        ' The caption includes the degree sign, and conversionhold receives exactly this text. Any
        ' check against conversionhold has to use the same characters.
        Conversion_Renamed.Text = "°F>C"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub degCtoF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles degCtoF.Click
        Conversion_Renamed.Text = "°C>F"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub degCtoK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles degCtoK.Click
        Conversion_Renamed.Text = "°C>K"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub KtodegC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KtodegC.Click
        Conversion_Renamed.Text = "K>°C"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub FTtoMTRS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTtoMTRS.Click
        Conversion_Renamed.Text = "'>m"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub MTRStoFT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MTRStoFT.Click
        Conversion_Renamed.Text = "m>'"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub LTRStoQRTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LTRStoQRTS.Click
        Conversion_Renamed.Text = "l>q"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub QRTStoLTRS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QRTStoLTRS.Click
        Conversion_Renamed.Text = "q>l"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub KGtoLBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KGtoLBS.Click
        Conversion_Renamed.Text = "k>p"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub LBStoKG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBStoKG.Click
        Conversion_Renamed.Text = "p>k"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub DEGtoRAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DEGtoRAD.Click
        ' "°>r" and "r>°" differ only in the order of their characters, so the direction of the
        ' angle conversion depends on the exact caption string.
        Conversion_Renamed.Text = "°>r"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub RADtoDEG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RADtoDEG.Click
        Conversion_Renamed.Text = "r>°"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub CALtoJLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CALtoJLE.Click
        Conversion_Renamed.Text = "c>J"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub JLEtoCAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JLEtoCAL.Click
        Conversion_Renamed.Text = "J>c"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub ATMtoPAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ATMtoPAS.Click
        Conversion_Renamed.Text = "a>P"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub PAStoATM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAStoATM.Click
        Conversion_Renamed.Text = "P>a"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub
    Private Sub DECtoMinSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DECtoMinSec.Click
        ' The key "dms" is not a two-sided arrow caption like the others; it is still passed
        ' through conversionhold the same way.
        Conversion_Renamed.Text = "dms"
        conversionhold = Conversion_Renamed.Text

        Call Conversion_Renamed_Click(nosender, noargs)
    End Sub

#End Region

#Region "Trig Functions"
    ''' <summary>
    ''' The trig items use the same pattern with trigfunction and trigfunctionhold. The caption
    ''' doubles as the key read from trigfunctionhold.
    ''' </summary>
    Private Sub SIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SIN.Click

        trigfunction.Text = "sin"
        trigfunctionhold = trigfunction.Text

        Call trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub COS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COS.Click

        trigfunction.Text = "cos"
        trigfunctionhold = trigfunction.Text

        Call trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub TAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAN.Click

        trigfunction.Text = "tan"
        trigfunctionhold = trigfunction.Text

        Call trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub SINone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SINone.Click

        ' Inverse functions use the captions "sin-1" and "cos-1", so these exact strings reach
        ' trigfunctionhold.
        trigfunction.Text = "sin-1"
        trigfunctionhold = trigfunction.Text

        Call trigfunction_Click(nosender, noargs)
    End Sub
    Private Sub COSone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COSone.Click

        trigfunction.Text = "cos-1"
        trigfunctionhold = trigfunction.Text

        Call trigfunction_Click(nosender, noargs)
    End Sub

#End Region

End Class
