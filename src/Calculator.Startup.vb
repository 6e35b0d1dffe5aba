' Starts the application and builds the main calculator form. Main runs a message loop on a new
' instance. The constructor first fills the form's working state: fixed-size string and number
' buffers, extreme-value seeds, drawing pens, mode flags and one instance of each helper dialog.
' Only then does InitializeComponent build the controls. The constructor also records a default
' form instance, and Dispose releases the designer's component container before the base form
' cleans up.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Windows Forms needs a single-threaded apartment for things like the clipboard and common
	''' dialogs, so the entry point is marked STAThread.
	''' </summary>
	<System.STAThread()> Public Shared Sub Main()
		' Application.Run blocks until this form closes, so returning from Main ends the program.
		Application.Run(New Calculator())
	End Sub
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		chck = 2
		' VB array sizes give the upper bound, not the count, so New String(2) {} holds three
		' elements, indices 0 through 2. The same rule applies to every buffer allocated below.
		entries = New String(2) {}
		labels = New String(2) {}
		checkexpected = 5
		titlelocation = -6
		Ypoint = New Double(2) {}
		Xpoint = New Double(2) {}
		check2 = 2
		' The maximums start at -1E200 and the minimums at +1E200, so any real value compared
		' against them, say 3, replaces both the maximum and the minimum.
		xmax = -1.0E+200
		xmin = 1.0E+200
		ymax = -1.0E+200
		ymin = 1.0E+200
		Ysum = 0
		' An upper bound of 5 gives six slots, indices 0 to 5.
		graphYpoints = New Double(5) {}
		equationselect = "userfunction"
		graphics1 = New myGraphics()
		' Both pens are one pixel wide and are created once, so later drawing reuses them instead
		' of building new ones.
		PTtool2 = New System.Drawing.Pen(System.Drawing.Color.Black, 1)
		PTtoolA = New System.Drawing.Pen(System.Drawing.Color.LightGray, 1)
		RADcon = 1
		radian = True
		TIMEclient = New String(2) {}
		NAMEclient = New String(2) {}
		closing2 = 0
		timercheck = 2
		currencies = "€ £ ¥ $ R$Rs "
		months = New Short(12) {}
		ds = "$ "
		dissen = CStr(True)
		stackjump = New String(2) {}
		stackjump2 = New String(2) {}
		stackjump2a = New String(2) {}
		stackop = New String(2) {}
		stack = New String(2) {}
		stacksecond = New Double(2) {}
		stackfirst = New String(2) {}
		stackdigitcount = New Short(2) {}
		stackrt = New Short(2) {}
		paramvalue = New String(2) {}
		oldparamvalue = New String(2) {}
		SOS = New String(2) {}
		oldSOS = New String(2) {}
		finalparamvalue = New Integer(2) {}
		paramvaluehold = New Integer(2) {}
		meendata = New Double(5) {}
		meddata = New Double(5) {}
		' A two-dimensional array with bounds (2, 5) holds 3 by 6, which is 18 cells.
		values = New Double(2, 5) {}
		Xinput = New String(5) {}
		Yinput = New String(5) {}
		X1input = New String(5) {}
		X2input = New String(5) {}
		Y2input = New String(5) {}
		tapelist = New String(10) {}
		holder = New String(2) {}
		soslock = 0
		check = 10
		bloat = 5
		stathelp = 5
		paren = 2
		weightexp = 0
		' Bounds (1, 1) give a 2 by 2 grid.
		matrix = New String(1, 1) {}
		invrse = New String(1, 1) {}
		fixer = New String(1) {}
		solution = New String(1) {}
		checkroot = New String(1) {}
		eigenvalues = New String(1) {}
		converge = 5
		exitcurvefit = -1
		alphabet = "ABCDFGHIJKLMNOPQRSTUVWXYZ"
		cycle = 0
		fulldisplay = ""
		spacer = ""
		' Each helper dialog is created once per main form, before any controls exist, so it can
		' be shown again later without being rebuilt.
		Archiveview1 = New archiveview()
		EULA1 = New EULA()
		aboutform3 = New AboutForm2()
		instruct1 = New Instruct()
		entryblock1 = New entryblock()
		helpbox1 = New Helpbox()
		registerblock1 = New registerblock()
		makecode1 = New MakeCode()
		RegisterKEY = "0000000000000000000000000"
		memory = New String(10) {}
		memorylabel = New String(10) {}
		memcolor = New String(10) {}
		' The default instance is set only once. It is set here either when a default-instance
		' creation is already under way, or when this form's type is the one that declares the
		' program's entry point.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' The reflection lookup can fail, for example when there is no entry assembly and
				' EntryPoint is Nothing. Such errors are swallowed, so the form still builds
				' without becoming the default instance.
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True on an explicit Dispose call. Only then are the managed components
		' released, because during finalization they may already be gone.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs in both cases, so the form's own resources are always released.
		MyBase.Dispose(Disposing)
	End Sub
	''' <summary>
	''' WithEvents lets any handler in this class that is declared with Handles attach to these
	''' controls automatically.
	''' </summary>
	Public WithEvents multipleregression As System.Windows.Forms.Button
	Public WithEvents trigback As System.Windows.Forms.Button
	Public WithEvents conversionreverse As System.Windows.Forms.Button
	Public WithEvents cnstntreverse As System.Windows.Forms.Button
	Public WithEvents ConversionAdv As System.Windows.Forms.Button
	Public WithEvents Conversion_Renamed As System.Windows.Forms.Button
	Public WithEvents memdown As System.Windows.Forms.Button
	Public WithEvents regression As System.Windows.Forms.Button
	Public WithEvents mean As System.Windows.Forms.Button
	Public WithEvents selectMem As System.Windows.Forms.Button
	Public WithEvents Interest As System.Windows.Forms.Button
	Public WithEvents konstant As System.Windows.Forms.Button
	Public WithEvents ythpower As System.Windows.Forms.Button
	Public WithEvents cnstadv As System.Windows.Forms.Button
	Public WithEvents trigonometry As System.Windows.Forms.Button
	Public WithEvents trigfunction As System.Windows.Forms.Button
	Public WithEvents percent As System.Windows.Forms.Button
	Public WithEvents constants_Renamed As System.Windows.Forms.Button
	Public WithEvents CP As System.Windows.Forms.Button
	Public WithEvents OP As System.Windows.Forms.Button
	Public WithEvents labelcmd As System.Windows.Forms.Button
	Public WithEvents chkcurrency As System.Windows.Forms.Button
	Public WithEvents Decimalplaces As System.Windows.Forms.TextBox
	Public WithEvents X2function As System.Windows.Forms.Button
	Public WithEvents squareroot As System.Windows.Forms.Button
	Public WithEvents inverse As System.Windows.Forms.Button
	Public WithEvents Exit_Renamed As System.Windows.Forms.Button
	Public WithEvents backspace As System.Windows.Forms.Button
	Public WithEvents Scrolltape As System.Windows.Forms.VScrollBar
	Public WithEvents Savetape As System.Windows.Forms.Button
	Public WithEvents exponent As System.Windows.Forms.Button
	Public WithEvents Mem As System.Windows.Forms.ListBox
	Public WithEvents setmemory As System.Windows.Forms.Button
	Public WithEvents readmemory As System.Windows.Forms.Button
	Public WithEvents submemory As System.Windows.Forms.Button
	Public WithEvents addmemory As System.Windows.Forms.Button
	Public WithEvents negexp As System.Windows.Forms.Button
	Public WithEvents ClearList As System.Windows.Forms.Button
	Public WithEvents plusminus As System.Windows.Forms.Button
	Public WithEvents bttn0 As System.Windows.Forms.Button
	Public WithEvents decimal_Renamed As System.Windows.Forms.Button
	Public WithEvents equal As System.Windows.Forms.Button
	Public WithEvents bttn1 As System.Windows.Forms.Button
	Public WithEvents bttn2 As System.Windows.Forms.Button
	Public WithEvents bttn3 As System.Windows.Forms.Button
	Public WithEvents plus As System.Windows.Forms.Button
	Public WithEvents bttn4 As System.Windows.Forms.Button
	Public WithEvents bttn5 As System.Windows.Forms.Button
	Public WithEvents bttn6 As System.Windows.Forms.Button
	Public WithEvents minus As System.Windows.Forms.Button
	Public WithEvents times As System.Windows.Forms.Button
	Public WithEvents bttn9 As System.Windows.Forms.Button
#End Region 
End Class
