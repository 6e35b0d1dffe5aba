' Holds the state of the Calculator form: the menu items, buttons, dialogs, text box and label it
' reacts to, two Shared fields for the type as a whole, and a long list of class-level variables
' that any member of the class can read and write. Because none of these variables lives inside a
' method, a value set while one event is handled stays in place for the next, so handlers can
' leave flags, counters and arrays for one another. Nothing here is given a starting value:
' numbers start at zero, Booleans at False, and strings, arrays and object references at Nothing
' until code assigns them. Option Explicit On means every name used in the class must be declared,
' here or in the method that uses it.
Option Explicit On
Imports System.Math
Imports System.Drawing.Imaging
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses; if one of these
    ''' fields is later assigned a different object, the handlers follow the new object and stop
    ''' hearing the old one. Friend makes each field reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents Japan As System.Windows.Forms.MenuItem
    Friend WithEvents BritishPound As System.Windows.Forms.MenuItem
    Friend WithEvents ChineseYuan As System.Windows.Forms.MenuItem
    Friend WithEvents EuropeanEuro As System.Windows.Forms.MenuItem
    Friend WithEvents USAdollar As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents FindRegNum As System.Windows.Forms.MenuItem
    Friend WithEvents PrimeNumber As System.Windows.Forms.MenuItem
    Friend WithEvents SimpleXY As System.Windows.Forms.MenuItem
    Friend WithEvents JulianDates As System.Windows.Forms.MenuItem
    Friend WithEvents LimitFunction As System.Windows.Forms.MenuItem
    Friend WithEvents MakeRegistration As System.Windows.Forms.MenuItem
    Friend WithEvents Register As System.Windows.Forms.MenuItem
    Friend WithEvents ToEntryBlock As System.Windows.Forms.MenuItem
    Friend WithEvents LoadMatrix As System.Windows.Forms.MenuItem
    Friend WithEvents Gaussian As System.Windows.Forms.MenuItem
    Friend WithEvents COT As System.Windows.Forms.MenuItem
    Friend WithEvents CSC As System.Windows.Forms.MenuItem
    Friend WithEvents SEC As System.Windows.Forms.MenuItem
    Friend WithEvents TANHone As System.Windows.Forms.MenuItem
    Friend WithEvents COSHone As System.Windows.Forms.MenuItem
    Friend WithEvents SINHone As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Visual Basic names are not case-sensitive, so TANH, COSH and SINH match Math.Tanh, Math.Cosh
    ''' and Math.Sinh; inside this class an unqualified call to one of those names finds the field
    ''' before the imported Math member, so such calls have to be written with the Math prefix.
    ''' </summary>
    Friend WithEvents TANH As System.Windows.Forms.MenuItem
    Friend WithEvents COSH As System.Windows.Forms.MenuItem
    Friend WithEvents SINH As System.Windows.Forms.MenuItem
    Friend WithEvents TANone As System.Windows.Forms.MenuItem
    Friend WithEvents COSone As System.Windows.Forms.MenuItem
    Friend WithEvents SINone As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' TAN, COS and SIN hide Math.Tan, Math.Cos and Math.Sin in the same way, so trigonometry in
    ''' this class must call Math.Tan, Math.Cos and Math.Sin explicitly.
    ''' </summary>
    Friend WithEvents TAN As System.Windows.Forms.MenuItem
    Friend WithEvents COS As System.Windows.Forms.MenuItem
    Friend WithEvents SIN As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents DECtoMinSec As System.Windows.Forms.MenuItem
    Friend WithEvents PAStoATM As System.Windows.Forms.MenuItem
    Friend WithEvents ATMtoPAS As System.Windows.Forms.MenuItem
    Friend WithEvents JLEtoCAL As System.Windows.Forms.MenuItem
    Friend WithEvents CALtoJLE As System.Windows.Forms.MenuItem
    Friend WithEvents RADtoDEG As System.Windows.Forms.MenuItem
    Friend WithEvents DEGtoRAD As System.Windows.Forms.MenuItem
    Friend WithEvents LBStoKG As System.Windows.Forms.MenuItem
    Friend WithEvents KGtoLBS As System.Windows.Forms.MenuItem
    Friend WithEvents QRTStoLTRS As System.Windows.Forms.MenuItem
    Friend WithEvents LTRStoQRTS As System.Windows.Forms.MenuItem
    Friend WithEvents MTRStoFT As System.Windows.Forms.MenuItem
    Friend WithEvents FTtoMTRS As System.Windows.Forms.MenuItem
    Friend WithEvents degCtoF As System.Windows.Forms.MenuItem
    Friend WithEvents degFtoC As System.Windows.Forms.MenuItem
    Friend WithEvents Factorial As System.Windows.Forms.MenuItem
    Friend WithEvents etox As System.Windows.Forms.MenuItem
    Friend WithEvents TentoX As System.Windows.Forms.MenuItem
    Friend WithEvents Ln As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This field hides Math.Log for unqualified calls inside the class; a natural logarithm has to
    ''' be written Math.Log(x).
    ''' </summary>
    Friend WithEvents Log As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents Faraday As System.Windows.Forms.MenuItem
    Friend WithEvents Rydberg As System.Windows.Forms.MenuItem
    Friend WithEvents Randnum As System.Windows.Forms.MenuItem
    Friend WithEvents Neutron As System.Windows.Forms.MenuItem
    Friend WithEvents Proton As System.Windows.Forms.MenuItem
    Friend WithEvents EarthGrav As System.Windows.Forms.MenuItem
    Friend WithEvents Permit As System.Windows.Forms.MenuItem
    Friend WithEvents AMU As System.Windows.Forms.MenuItem
    Friend WithEvents MassElec As System.Windows.Forms.MenuItem
    Friend WithEvents Electron As System.Windows.Forms.MenuItem
    Friend WithEvents Coulomb As System.Windows.Forms.MenuItem
    Friend WithEvents GasConst2 As System.Windows.Forms.MenuItem
    Friend WithEvents GasConst1 As System.Windows.Forms.MenuItem
    Friend WithEvents Boltzman As System.Windows.Forms.MenuItem
    Friend WithEvents GravConst As System.Windows.Forms.MenuItem
    Friend WithEvents Light As System.Windows.Forms.MenuItem
    Friend WithEvents natloge As System.Windows.Forms.MenuItem
    Friend WithEvents Avogadro As System.Windows.Forms.MenuItem
    Friend WithEvents Planck As System.Windows.Forms.MenuItem
    Friend WithEvents pipipi As System.Windows.Forms.MenuItem
    Friend WithEvents mu0 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents DecBalvSL As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Inside this class the bare name DayOfWeek means this menu item, so the date enumeration of
    ''' the same name has to be written System.DayOfWeek.
    ''' </summary>
    Friend WithEvents DayOfWeek As System.Windows.Forms.MenuItem
    Friend WithEvents decliningbalance As System.Windows.Forms.MenuItem
    Friend WithEvents SumYearsDeprec As System.Windows.Forms.MenuItem
    Friend WithEvents SLdepreciation As System.Windows.Forms.MenuItem
    Friend WithEvents depreciation As System.Windows.Forms.MenuItem
    Friend WithEvents DateFromDays As System.Windows.Forms.MenuItem
    Friend WithEvents DaysBetweenDates As System.Windows.Forms.MenuItem
    Friend WithEvents BondPrice As System.Windows.Forms.MenuItem
    Friend WithEvents CashFlow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents GRMode As System.Windows.Forms.MenuItem
    Friend WithEvents GRMedian As System.Windows.Forms.MenuItem
    Friend WithEvents GRrms As System.Windows.Forms.MenuItem
    Friend WithEvents GRStdDev As System.Windows.Forms.MenuItem
    Friend WithEvents GRVariance As System.Windows.Forms.MenuItem
    Friend WithEvents GRMean As System.Windows.Forms.MenuItem
    Friend WithEvents GroupDataStats7 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' pickmem, FunctionSender, BASEset, ENTER and chkcurdown are the five Button fields in this
    ''' list; apart from the two file dialogs, the text box ebox and Label4, every other field in
    ''' the region is a MenuItem.
    ''' </summary>
    Friend WithEvents pickmem As System.Windows.Forms.Button
    Friend WithEvents Exponentiation As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Log10 hides Math.Log10 in the same way Log hides Math.Log, so base-ten logarithms need the
    ''' Math prefix here.
    ''' </summary>
    Friend WithEvents Log10 As System.Windows.Forms.MenuItem
    Friend WithEvents Logarithmic As System.Windows.Forms.MenuItem
    Friend WithEvents lorentzian3 As System.Windows.Forms.MenuItem
    Friend WithEvents lorentzian2 As System.Windows.Forms.MenuItem
    Friend WithEvents lorentzian1 As System.Windows.Forms.MenuItem
    Friend WithEvents hexic As System.Windows.Forms.MenuItem
    Friend WithEvents Quintic As System.Windows.Forms.MenuItem
    Friend WithEvents Quartic As System.Windows.Forms.MenuItem
    Friend WithEvents Cubic As System.Windows.Forms.MenuItem
    Friend WithEvents Line As System.Windows.Forms.MenuItem
    Friend WithEvents Quadratic As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents FunctionSender As System.Windows.Forms.Button
    Friend WithEvents UDF2col As System.Windows.Forms.MenuItem
    Friend WithEvents UserDefFunc As System.Windows.Forms.MenuItem
    Friend WithEvents UserCurve As System.Windows.Forms.MenuItem
    Friend WithEvents ReloadOthertape As System.Windows.Forms.MenuItem
    Friend WithEvents LoadMemoryfrom As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A dialog kept in a field, rather than created inside a method, keeps the property values
    ''' last set on it, such as FileName and Filter, from one use to the next.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveMemoryTo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MulRegression As System.Windows.Forms.MenuItem
    Friend WithEvents LinRegression As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents Mode2 As System.Windows.Forms.MenuItem
    Friend WithEvents Median2 As System.Windows.Forms.MenuItem
    Friend WithEvents Rootmeansquare As System.Windows.Forms.MenuItem
    Friend WithEvents Variance2 As System.Windows.Forms.MenuItem
    Friend WithEvents StandarddDev As System.Windows.Forms.MenuItem
    Friend WithEvents Mean2 As System.Windows.Forms.MenuItem
    Friend WithEvents Summation As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The open dialog is a separate object from SaveFileDialog1, so a file name chosen in one is
    ''' not seen by the other unless code copies it across.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataLoader As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents parabola As System.Windows.Forms.MenuItem
    Friend WithEvents BASEset As System.Windows.Forms.Button
    Friend WithEvents LAtmCelsius As System.Windows.Forms.MenuItem
    Friend WithEvents LAtmKelvin As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents NormalCurve As System.Windows.Forms.MenuItem
    Friend WithEvents modegroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents mediangroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents RMSgroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents StdDevGroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents VarianceGroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents Meangroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents FutureValue As System.Windows.Forms.MenuItem
    Friend WithEvents MaxPeriods As System.Windows.Forms.MenuItem
    Friend WithEvents MaxInterest As System.Windows.Forms.MenuItem
    Friend WithEvents PeriodSingleValue2 As System.Windows.Forms.MenuItem
    Friend WithEvents InterestSingleValue2 As System.Windows.Forms.MenuItem
    Friend WithEvents PresentValue2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents PVperiods2 As System.Windows.Forms.MenuItem
    Friend WithEvents interestannuities2 As System.Windows.Forms.MenuItem
    Friend WithEvents MaxWithdrawal2 As System.Windows.Forms.MenuItem
    Friend WithEvents Apresvalue2 As System.Windows.Forms.MenuItem
    Friend WithEvents FVperiods2 As System.Windows.Forms.MenuItem
    Friend WithEvents Intfutvalann2 As System.Windows.Forms.MenuItem
    Friend WithEvents ReqPayment2 As System.Windows.Forms.MenuItem
    Friend WithEvents AnnuityFuture2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Plane2 As System.Windows.Forms.MenuItem
    Friend WithEvents Line2 As System.Windows.Forms.MenuItem
    Friend WithEvents Cubic2 As System.Windows.Forms.MenuItem
    Friend WithEvents Bessel2 As System.Windows.Forms.MenuItem
    Friend WithEvents Quadratic2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MaxLoan As System.Windows.Forms.MenuItem
    Friend WithEvents Amortize2 As System.Windows.Forms.MenuItem
    Friend WithEvents MortgagePayment2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ENTER is an ordinary Button field with WithEvents; its click reaches code only through a
    ''' handler that names ENTER.Click.
    ''' </summary>
    Friend WithEvents ENTER As System.Windows.Forms.Button
    Friend WithEvents Equations As System.Windows.Forms.MenuItem
    Friend WithEvents chkcurdown As System.Windows.Forms.Button
    Friend WithEvents CallArchive As System.Windows.Forms.MenuItem
    Friend WithEvents ebox As System.Windows.Forms.TextBox
    Friend WithEvents SaveMemory As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents About As System.Windows.Forms.MenuItem

#End Region

#Region "Form code"

    ''' <summary>
    ''' These two fields are Public and not WithEvents, so code in other assemblies can reach them,
    ''' and no Handles clause can name their events; they stay Nothing until assigned.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Shared means one reference exists for the Calculator type as a whole rather than one per
    ''' form, so every instance and any outside code reading it see the same value; it is Nothing
    ''' until set.
    ''' </summary>
    Public Shared m_vb6FormDefInstance As Calculator
    ''' <summary>
    ''' A Shared Boolean, False until set, common to all Calculator instances in the same way as the
    ''' reference above.
    ''' </summary>
    Public Shared m_InitializingDefInstance As Boolean

#End Region

#Region "Variable Declarations"

    ''' <summary>
    ''' Fields declared with Dim at class level are Private to Calculator but shared by all of its
    ''' methods; each keeps its value from one call to the next and changes only when code assigns
    ''' it.
    ''' </summary>
    Dim divbyzeroACTIVE As Short, divbyzeroHOLD As Double
    Dim eqnwparams As String
    Dim NOline As Short
    Dim useENTER As Short
    Dim etotal As Short
    Dim chck As Short
    ''' <summary>
    ''' An array declared with empty parentheses has no elements and is Nothing until ReDim or an
    ''' assignment gives it some; indexing it first raises NullReferenceException, and a ReDim
    ''' without Preserve discards whatever it held before.
    ''' </summary>
    Dim entries() As String
    Dim labels() As String
    ''' <summary>
    ''' Single keeps about seven significant digits: 16777217 cannot be stored exactly and becomes
    ''' 16777216, so a sum kept here loses low digits far sooner than one kept in a Double field.
    ''' </summary>
    Dim total As Single
    Dim checkexpected As Integer
    Dim nextmedian As Single
    Dim xvalue As Double
    Dim yvalue As Double
    Dim elements As Short
    Dim titlelocation As Short
    Dim Ypoint() As Double
    Dim Xpoint() As Double
    Dim skipload As Short
    Dim bars As Short
    Dim check2 As Integer
    Dim xmax As Double
    Dim xmin As Double
    Dim ymax As Double
    Dim ymin As Double
    Dim Ysum As Double
    Dim Xrange As Double
    Dim Yrange As Double
    Dim ylimit As Short
    Dim xlimit As Short
    Dim oldix As Single, oldiy As Single, newix As Single, newiy As Single
    Dim rawx As Double, rawy As Double
    Dim SETcolor As Short
    Dim solveforX As Short
    Dim graphYpoints() As Double
    Dim equationselect As String
    Dim equationholder As String
    Dim graphics1 As myGraphics
    ''' <summary>
    ''' An As clause applies to every name back to the previous As, so PTgraphics and EXgraphics are
    ''' both Graphics, and PTtool2 and PTtoolA below are both Pen; the same rule sets the type of
    ''' every comma list in this region.
    ''' </summary>
    Dim PTgraphics, EXgraphics As Drawing.Graphics
    ''' <summary>
    ''' The field has the same name as its type, so inside this class the bare name ImageFormat
    ''' means the field, which is Nothing until assigned; Visual Basic still resolves
    ''' ImageFormat.Png and similar members to the type's Shared properties.
    ''' </summary>
    Dim ImageFormat As ImageFormat
    Dim PTtool2, PTtoolA As Pen
    ''' <summary>
    ''' PTbrush2 and PTtext2 have no As clause, so both are typed Object and any member access on
    ''' them is bound only at run time.
    ''' </summary>
    Dim PTbrush2
    Dim PTtext2
    Dim chosenaxes As String
    ''' <summary>
    ''' Xcorr and Ycorr are Single while Xfactor and Yfactor are Double; an expression mixing them
    ''' is evaluated in Double, and storing its result back into a Single rounds it to about seven
    ''' digits.
    ''' </summary>
    Dim Xcorr, Ycorr As Single, Xfactor, Yfactor As Double
    Dim minFILL, maxFILL As Single
    Dim RADcon As Double
    ''' <summary>
    ''' A Boolean field starts False, so until code sets radian the form is in whichever mode the
    ''' False branch of any test on it selects.
    ''' </summary>
    Dim radian As Boolean
    Dim RejectDefault As Short
    Dim fulldisplaycarryover, finalfulldisplay, xcomp1, xcomp2 As String
    Dim memoryX, memoryY As Short
    Dim skip As Short
    Dim iACTIVE, iLOCK, pACTIVE, pLOCK As Short
    Dim REALanswer, IMAGanswer, FINALanswer As String
    Dim TIMEclient() As String
    Dim NAMEclient() As String
    Dim clientNOW, clientTHEN, TIMEall As String
    Dim closing2 As Short
    Dim timercheck As Integer
    Dim cj As Integer
    Dim divbyzero2 As Short
    Dim Symbol As String
    Dim supp As Short
    Dim currencies As String
    Dim trigfunctionhold, conversionhold, constantshold, meanhold As String
    Dim months() As Short
    Dim constantunits As String
    Dim stampPL As Boolean
    ''' <summary>
    ''' These time and day values are held as Strings; with + on two Strings Visual Basic
    ''' concatenates, so "10" + "5" gives "105", not 15, and each value must be converted to a
    ''' number before arithmetic.
    ''' </summary>
    Dim timeNOW, timeTHEN, meridianNOW, meridianTHEN As String
    Dim tNOW, tTHEN, tNOWsec, tTHENsec, Ellapsed As String
    Dim dayNOW, dayTHEN, hourNOW, hourTHEN, CFO As String
    Dim slashes As String
    Dim nonzero As Short
    Dim currencyrecord As Short
    Dim ydifference As Double, oldydifference As Double, fixx As Double, eqnYdifference As Double
    Dim remembermemory As Short
    Dim openmoney As Short, closemoney As Short
    Dim addorsub As String
    Dim position As String
    Dim changesign As Boolean
    Dim ds As String
    Dim unlock3 As Short
    Dim lengthy As Short
    Dim TIMlock As Short
    Dim displayswitch As Short
    Dim leftside, rightside, nextfunction, sectime, hmstime As String
    Dim storeseconds As String
    Dim hourrs, minuttes, secconds As Single
    ''' <summary>
    ''' globalregistered starts False and changes only when code assigns it.
    ''' </summary>
    Dim globalregistered As Boolean
    Dim dissen, mydate, registered, registration, secondkey As String
    ''' <summary>
    ''' Each of these arrays is dimensioned on its own: a ReDim on one never resizes another, so
    ''' code that reads them by the same index must keep their bounds in step itself.
    ''' </summary>
    Dim stackjump() As String
    Dim stackjump2() As String
    Dim stackjump2a() As String
    Dim stackop() As String
    Dim stack() As String
    Dim stacksecond() As Double
    Dim stackfirst() As String
    Dim stackdigitcount() As Short
    Dim stackrt() As Short
    Dim paramvalue() As String
    Dim oldparamvalue() As String
    Dim SOS() As String
    Dim oldSOS() As String
    Dim finalparamvalue() As Integer
    Dim paramvaluehold() As Integer
    Dim meendata() As Double
    Dim meddata() As Double
    ''' <summary>
    ''' values is two-dimensional, and ReDim Preserve can change only the last bound of a
    ''' multidimensional array; changing the first bound needs a plain ReDim, which clears the
    ''' contents.
    ''' </summary>
    Dim values(,) As Double
    Dim Xinput() As String
    Dim Yinput() As String
    Dim X1input() As String
    Dim X2input() As String
    Dim Y2input() As String
    Dim tapelist() As String, holder() As String
    Dim foundtext As Short
    Dim soslock As Integer
    Dim check, bloat, stathelp, paren As Integer
    Dim weightexp As Short
    Dim dataX() As String
    Dim dataY() As String
    ''' <summary>
    ''' matrix and invrse store their elements as String, so each element is converted to a number
    ''' before arithmetic and back to text afterwards; the ReDim Preserve rule for two-dimensional
    ''' arrays applies to them as well.
    ''' </summary>
    Dim matrix(,) As String
    Dim invrse(,) As String
    Dim fixer() As String
    Dim solution() As String
    Dim checkroot() As String
    Dim eigenvalues() As String
    Dim swap As String
    Dim fiile As String
    Dim newelem As Short
    Dim Mrows As Short
    Dim Mcols As Short
    Dim switches As Short
    Dim maxrow As Short
    ''' <summary>
    ''' All five are Short, so each holds only -32768 to 32767; with the default integer overflow
    ''' checking, counting past 32767 raises OverflowException.
    ''' </summary>
    Dim kik, iki, ij, ji, divbyzero As Short
    Dim passrow As Short, passcol As Short
    Dim unlock2 As Short
    Dim spath As String
    Dim matrixchooser As String
    Dim fiileTPOSE, fiilePIVOT, fiileINVERSE, fiileUPDIAG, fiileLODIAG As String
    Dim maxvalue, fixervalue, passfixer, determinant, trace As Double
    Dim ALLdepDAYS, yearFRACT, daysFRACT, monthsFRACT As Double
    Dim RemainingDays As Double
    ''' <summary>
    ''' Every name in this list is a String, including Cost, Years, Salvage and Year, so the
    ''' concatenation rule for + on Strings applies to them as well.
    ''' </summary>
    Dim Cost, Years, Salvage, Year, factor, EndofSDTYear, StartofSDTYear, AllSDTDays As String
    Dim yearfraction As Double, deprec As Double, deprec2 As Double, sumdeprec As Double
    Dim RdepV As Double
    Dim RbookV As Double
    Dim SDTday, SDTmonth, SDTyear, RDTyear, RDTmonth, sumMONTHS, RDTday As String
    ''' <summary>
    ''' Private here is the same access that Dim gives the other class-level fields.
    ''' </summary>
    Private BackCouponDate As String
    Private ForCouponDate As String
    Dim DAYS As Short
    Dim SDT As String
    Dim RDT As String
    Dim ODT As String
    Dim ODT1 As String
    Dim EDT As String
    Dim Coupon As String
    Dim CPY As String
    Dim RV As String
    Dim YLD As String
    Dim DC As String
    Dim RDTcoups As Short
    Dim SDTcoups As Short
    Dim FullYears As Short
    Dim NNN As Short
    Dim DIP As Short
    Dim AAA As Short
    Dim DSC As Short
    Dim CouponDays As Short
    Dim stepp As Short
    Dim lockout4 As Short
    ''' <summary>
    ''' Price and the fields below it are Single; 1234567.89, for example, is stored as 1234567.875,
    ''' the nearest value a Single can hold.
    ''' </summary>
    Dim Price As Single
    Dim Njj As Single
    Dim RVV As Single
    Dim DV As Single
    Dim DVtot As Single
    Dim AI As Single
    Dim DUR As Single
    Dim Duration As Single
    Dim ModDur As Single
    Dim CF0 As String
    Dim discountrate As String
    Dim Sj As Integer
    Dim Jvalue As Integer
    Dim Rediscount As Integer
    Dim count As Short
    Dim NPV As String
    Dim NFV As String
    Dim listed As Short
    Dim myfunction As String
    Dim myfunction1 As String
    Dim expdecimal As Integer
    Dim cycle1 As Integer
    Dim converge As Integer
    Dim exitcurvefit As Integer
    Dim alphabet As String
    Dim paramlist As String
    Dim paramlist2 As String
    Dim lastconsumed As Integer
    Dim lockouta As Integer
    Dim totalparams As Integer
    Dim fitstep As Integer
    Dim unlock As Integer
    Dim dataactionhold As String
    Dim intmode As String
    Dim super As Integer
    Dim rwhold As Integer
    Dim lockout2 As Integer
    Dim lockout3 As Integer
    Dim xpresent As Integer
    Dim ypresent As Integer
    Dim eqnlngth As Integer
    Dim resetneg As Integer
    Dim open1 As String
    Dim x1x1 As String
    Dim y1y1 As String
    Dim equationstring As String
    Dim equationstringhold As String
    Dim zfromfunction As String
    Dim yfromfunction As String
    Dim usercurver As String
    Dim cycle As Integer
    Dim jump As String
    Dim jump2 As String
    Dim jump2a As String
    Dim basesettext As String
    Dim meencountsqrd As Double
    Dim sumfxsqrd As Double
    Dim nmusqrd As Double
    Dim loc As Integer
    Dim con As Integer
    Dim len22 As Integer
    Dim baseincrement As Integer
    ''' <summary>
    ''' exp is an Integer field, and its name hides Math.Exp for unqualified calls inside the class,
    ''' so exponentials must be written Math.Exp(x).
    ''' </summary>
    Dim exp As Integer
    Dim equation As String
    Dim quad As String
    Dim c As Double
    Dim vol As Double
    Dim moles As Double
    Dim temp As Double
    Dim Tcorrection As Double
    Dim qda, qdb, qdc, qdd, qde As String
    Dim ainttog As String
    Dim mantissa As Double
    Dim rootmantissa As Double
    Dim p As Double
    Dim q As Double
    Dim r As Double
    Dim cubeA, cubeB, checkX, X11 As Double
    Dim pp, pp2 As Double
    Dim XX1 As String
    Dim XX2 As String
    Dim XX3 As String
    Dim JJ As Double
    Dim JJJ As Double
    Dim sd As Double
    Dim kfactoral As Double
    Dim nkfactoral As Double
    Dim factrl As Double
    Dim P0 As Double
    Dim interst As Double
    Dim rent As Double
    Dim nyears As Double
    Dim pn As Short
    Dim ii As Short
    Dim prin As Double
    Dim intt As Double
    Dim principal2 As Double
    Dim maxloan2 As Double
    Dim totalinterest As Double
    Dim intgained As Double
    Dim FV As Double
    Dim WD As Double
    Dim tablefactor As Double
    ''' <summary>
    ''' Unlike maxloan2 and intgained above, which are Double, these two are Strings, so assigning
    ''' between them converts between text and number.
    ''' </summary>
    Dim maxloan3, intgained2 As String
    Dim KK As Short
    Dim displabel As String
    Dim quad2, quad3 As String
    Dim changeenter As Short
    Dim eKC As Short
    Dim strqda As String
    Dim strqdb As String
    Dim strqdc As String
    Dim okay As Integer
    Dim Xlow As Double
    Dim Xwidth As Double
    Dim RR As Double
    Dim area As Single
    Dim area2 As Single
    Dim nosender As Integer
    Dim jfact As Double
    Dim displaytext2 As String
    Dim fulldisplay As String
    Dim goeror As Integer
    Dim togle As Integer
    Dim suppress As Integer
    Dim suppressed1 As Integer
    Dim scrollused As Integer
    Dim clicknumber As Integer
    Dim noexit As Integer
    Dim wiidth As Integer
    Dim inck As Integer
    Dim cover As Integer
    Dim equalsign As Integer
    Dim spacer As String
    Dim overlongs As Integer
    Dim sendover As Integer
    ''' <summary>
    ''' Each of these references is Nothing until assigned; kept in fields, the same form object can
    ''' be shown again later instead of being created anew each time.
    ''' </summary>
    Dim Archiveview1 As archiveview
    Dim EULA1 As EULA
    Dim aboutform3 As AboutForm2
    Dim instruct1 As Instruct
    Dim entryblock1 As entryblock
    Dim helpbox1 As Helpbox
    Dim registerblock1 As registerblock
    Dim makecode1 As MakeCode
    Dim checker As Double
    Dim checkerstring As String
    Dim response As Integer
    Dim answer As Short
    Dim answer2 As Double
    Dim PTitem As String
    Dim PTlength As Short
    Dim striing1 As String
    Dim striing2 As String
    Dim myfile As String
    Dim savver As String
    Dim stump As String
    Dim store As String
    Dim spaces As String
    Dim z As String
    Dim zz As String
    Dim oppsign As String
    Dim striing As String
    Dim letter As String
    Dim findletter As Short
    Dim findposition As Short
    Dim CustName As String
    Dim CustName2 As String
    Dim regnumber As String
    Dim finall As Short
    Dim initiall As Short
    Dim length As Short
    Dim length2 As Short
    Dim topp As Integer
    Dim choosename As Short
    Dim callanswer1 As Short
    Dim callanswer2 As Short
    Dim callanswer3 As Short
    Dim callanswer5 As Short
    Dim callanswer As Short
    Dim sumXtimesY As Double
    Dim goregression As Short
    ''' <summary>
    ''' These loop counters live at class level, so a loop in one method that calls another method
    ''' using the same counter will find its counter changed when the call returns.
    ''' </summary>
    Dim k As Integer, j As Integer, i As Integer, Ifortape As Integer
    Dim note As String
    Dim rgon As Short
    Dim replay As Short
    Dim replay2 As Short
    Dim random As Short
    Dim m As Short
    Dim iii As Short
    Dim kkk As Short
    Dim showdata As Short
    Dim lockout As Short
    Dim blocker As Short
    Dim degrees As Double
    Dim fractionaldegrees As Double
    Dim minutes As Double
    Dim fractionalminutes As Double
    Dim seconds As Double
    Dim fractionalseconds As Double
    Dim sumX1val As Double
    Dim sumX2val As Double
    Dim sumY2val As Double
    Dim x1bar As Double
    Dim x2bar As Double
    Dim y2bar As Double
    Dim sumX1sqrd As Double
    Dim sumX2sqrd As Double
    Dim sumX1timesY As Double
    Dim sumX2timesY As Double
    Dim sumX1timesX2 As Double
    Dim sumY2sqrd As Double
    Dim stderr As Double
    Dim MulCoefDeterm As Double
    Dim b1 As Double
    Dim b2 As Double
    Dim a2 As Double
    Dim X1 As Double
    Dim X2 As Double
    Dim xforuser As Double
    Dim X22 As String
    Dim X3 As Double
    Dim X32 As Double
    Dim vv As Short
    Dim XXinput As String
    Dim YYinput As String
    Dim XX1input As String
    Dim XX2input As String
    Dim YY2input As String
    Dim mode As Double
    Dim highcount As Integer
    Dim trans As Double
    Dim median As Double
    Dim flip As Short
    Dim nn As Single
    Dim n As Short, n1 As Short, n2 As Short
    Dim fntrap As String
    Dim fntrapc As String
    Dim closekonstant As Short
    Dim triganswer As Double
    Dim nxtvariable As Double
    Dim v As Double
    Dim u As Double
    Dim eee As Double
    Dim samplevariance As Double
    Dim samplestddev As Double
    Dim samplestats As String
    Dim degback As Short
    Dim RegisterKEY As String
    Dim decimalcount As Short
    Dim digitcount As Short
    Dim firstnumber As String
    Dim firstnumbersquared As Double
    Dim secondnumber As String
    Dim DT As String
    Dim firstnumberc As String
    Dim secondnumberc As String
    Dim answerc As String
    Dim operationexecute As Short
    Dim operation As String
    Dim operationhold As String
    Dim eror As Short
    Dim finished As Short
    Dim opec As Short
    ''' <summary>
    ''' Long is a 64-bit integer; a Double converted into it is rounded to the nearest even whole
    ''' number on a tie, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim runningtotal As Long
    Dim runtotal As Long
    Dim runningtotalp As Short
    Dim follower As Short
    ''' <summary>
    ''' memory, memorylabel and memcolor are separate String arrays, each Nothing until dimensioned,
    ''' and a resize of one leaves the other two at their earlier size.
    ''' </summary>
    Dim memory() As String
    Dim memorylabel() As String
    Dim memcolor() As String
    Dim meen As Double
    Dim meensqrd As Double
    Dim meensqrd2 As Double
    Dim sumdeviations As Double
    Dim variance As Double
    Dim stddev As Double
    Dim rw As Integer
    Dim directed As Short
    Dim closepar As Short
    Dim closepare As Short
    Dim pplace As Short
    Dim opp As Short
    Dim memset As Short
    Dim getmean As Short
    Dim meancount As Double
    Dim meencount As Double
    Dim carrypast As Double
    Dim tapeback As String
    Dim scrll As Short
    Dim dcount As Short
    Dim openforinterest As Short
    Dim memread As Short
    Dim memred As String
    Dim front As String
    Dim gg As Short
    Dim ythpwr As Short
    Dim precent As Short
    ''' <summary>
    ''' Decimal is an exact base-ten type: 0.1 + 0.2 gives exactly 0.3, where the same sum in Double
    ''' gives 0.30000000000000004; mixing these fields with Double values brings Double rounding
    ''' back into the result.
    ''' </summary>
    Dim principle As Decimal
    Dim principal As Decimal
    Dim rate_Renamed As Decimal
    Dim intervals As Decimal
    Dim degree As String
    Dim ff As Short
    Dim runner As String
    Dim runner2 As String
    Dim runnervalue As String
    Dim decplace As Short
    Dim pii As Short
    Dim preprint As Short
    Dim konstanttrap As Short
    Dim standarderror As Double
    Dim sumDevsY As Double
    Dim dtdt As Short
    Dim oppar As Short
    Dim stackpost As Short
    Dim nudge As Short
    Dim x As Double
    Dim y As Double
    Dim a As Double
    Dim b As Double
    Dim aa As String
    Dim bb As String
    Dim corCOEF As Double
    Dim coefdeterm As Double
    Dim coefdeterm2 As Double
    Dim sumXval As Double
    Dim sumXsqrd As Double
    Dim sumYsqrd As Double
    Dim sumXtimes As Double
    Dim sumYval As Double
    Dim xbar As Double
    Dim ybar As Double
    Dim Xbarsqrd As Double
#End Region

End Class
