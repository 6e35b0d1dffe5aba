Partial Class Calculator
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '     NOTE: The following procedure is required by the Windows Form Designer
        '     It can be modified using the Windows Form Designer.  
        '     Do not modify it using the code editor.
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Calculator))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.multipleregression = New System.Windows.Forms.Button
        Me.Conversion_Renamed = New System.Windows.Forms.Button
        Me.regression = New System.Windows.Forms.Button
        Me.mean = New System.Windows.Forms.Button
        Me.Interest = New System.Windows.Forms.Button
        Me.konstant = New System.Windows.Forms.Button
        Me.ythpower = New System.Windows.Forms.Button
        Me.trigfunction = New System.Windows.Forms.Button
        Me.constants_Renamed = New System.Windows.Forms.Button
        Me.X2function = New System.Windows.Forms.Button
        Me.squareroot = New System.Windows.Forms.Button
        Me.inverse = New System.Windows.Forms.Button
        Me.backspace = New System.Windows.Forms.Button
        Me.ClearList = New System.Windows.Forms.Button
        Me.clear = New System.Windows.Forms.Button
        Me.percent = New System.Windows.Forms.Button
        Me.CP = New System.Windows.Forms.Button
        Me.OP = New System.Windows.Forms.Button
        Me.labelcmd = New System.Windows.Forms.Button
        Me.exponent = New System.Windows.Forms.Button
        Me.setmemory = New System.Windows.Forms.Button
        Me.readmemory = New System.Windows.Forms.Button
        Me.submemory = New System.Windows.Forms.Button
        Me.addmemory = New System.Windows.Forms.Button
        Me.negexp = New System.Windows.Forms.Button
        Me.plusminus = New System.Windows.Forms.Button
        Me.plus = New System.Windows.Forms.Button
        Me.minus = New System.Windows.Forms.Button
        Me.times = New System.Windows.Forms.Button
        Me.divide = New System.Windows.Forms.Button
        Me.equal = New System.Windows.Forms.Button
        Me.trigback = New System.Windows.Forms.Button
        Me.conversionreverse = New System.Windows.Forms.Button
        Me.cnstntreverse = New System.Windows.Forms.Button
        Me.ConversionAdv = New System.Windows.Forms.Button
        Me.memdown = New System.Windows.Forms.Button
        Me.selectMem = New System.Windows.Forms.Button
        Me.cnstadv = New System.Windows.Forms.Button
        Me.trigonometry = New System.Windows.Forms.Button
        Me.chkcurrency = New System.Windows.Forms.Button
        Me.Exit_Renamed = New System.Windows.Forms.Button
        Me.Savetape = New System.Windows.Forms.Button
        Me.chkcurdown = New System.Windows.Forms.Button
        Me.ENTER = New System.Windows.Forms.Button
        Me.BASEset = New System.Windows.Forms.Button
        Me.Decimalplaces = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FunctionSender = New System.Windows.Forms.Button
        Me.pickmem = New System.Windows.Forms.Button
        Me.Mem = New System.Windows.Forms.ListBox
        Me.lblMemory = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.decimal_Renamed = New System.Windows.Forms.Button
        Me.Bttni = New System.Windows.Forms.Button
        Me.BttnP = New System.Windows.Forms.Button
        Me.papertape = New System.Windows.Forms.ListBox
        Me.Display = New System.Windows.Forms.TextBox
        Me.GRbox = New System.Windows.Forms.PictureBox
        Me.Scrolltape = New System.Windows.Forms.VScrollBar
        Me.bttn0 = New System.Windows.Forms.Button
        Me.bttn1 = New System.Windows.Forms.Button
        Me.bttn2 = New System.Windows.Forms.Button
        Me.bttn3 = New System.Windows.Forms.Button
        Me.bttn4 = New System.Windows.Forms.Button
        Me.bttn5 = New System.Windows.Forms.Button
        Me.bttn6 = New System.Windows.Forms.Button
        Me.bttn9 = New System.Windows.Forms.Button
        Me.bttn8 = New System.Windows.Forms.Button
        Me.bttn7 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.file = New System.Windows.Forms.MenuItem
        Me.loadtape = New System.Windows.Forms.MenuItem
        Me.ReloadOthertape = New System.Windows.Forms.MenuItem
        Me.Loadload = New System.Windows.Forms.MenuItem
        Me.LoadMemoryfrom = New System.Windows.Forms.MenuItem
        Me.SaveMemory = New System.Windows.Forms.MenuItem
        Me.SaveMemoryTo = New System.Windows.Forms.MenuItem
        Me.SaveImage = New System.Windows.Forms.MenuItem
        Me.SaveImageAs = New System.Windows.Forms.MenuItem
        Me.LoadImagefromFile = New System.Windows.Forms.MenuItem
        Me.DataLoader = New System.Windows.Forms.MenuItem
        Me.LoadMatrix = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.DisplayBARGRAPH = New System.Windows.Forms.MenuItem
        Me.DisplaybyPieChart = New System.Windows.Forms.MenuItem
        Me.Summation = New System.Windows.Forms.MenuItem
        Me.Mean2 = New System.Windows.Forms.MenuItem
        Me.Variance2 = New System.Windows.Forms.MenuItem
        Me.StandarddDev = New System.Windows.Forms.MenuItem
        Me.Rootmeansquare = New System.Windows.Forms.MenuItem
        Me.Median2 = New System.Windows.Forms.MenuItem
        Me.Mode2 = New System.Windows.Forms.MenuItem
        Me.UserDefFunc = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.DisplayData = New System.Windows.Forms.MenuItem
        Me.LinRegression = New System.Windows.Forms.MenuItem
        Me.UDF2col = New System.Windows.Forms.MenuItem
        Me.GroupDataStats7 = New System.Windows.Forms.MenuItem
        Me.GRMean = New System.Windows.Forms.MenuItem
        Me.GRVariance = New System.Windows.Forms.MenuItem
        Me.GRStdDev = New System.Windows.Forms.MenuItem
        Me.GRrms = New System.Windows.Forms.MenuItem
        Me.GRMedian = New System.Windows.Forms.MenuItem
        Me.GRMode = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.Line = New System.Windows.Forms.MenuItem
        Me.Quadratic = New System.Windows.Forms.MenuItem
        Me.Cubic = New System.Windows.Forms.MenuItem
        Me.Quartic = New System.Windows.Forms.MenuItem
        Me.Quintic = New System.Windows.Forms.MenuItem
        Me.hexic = New System.Windows.Forms.MenuItem
        Me.Logarithmic = New System.Windows.Forms.MenuItem
        Me.Log10 = New System.Windows.Forms.MenuItem
        Me.Exponentiation = New System.Windows.Forms.MenuItem
        Me.Power = New System.Windows.Forms.MenuItem
        Me.Gaussian = New System.Windows.Forms.MenuItem
        Me.lorentzian1 = New System.Windows.Forms.MenuItem
        Me.lorentzian2 = New System.Windows.Forms.MenuItem
        Me.lorentzian3 = New System.Windows.Forms.MenuItem
        Me.coseqn = New System.Windows.Forms.MenuItem
        Me.sineqn = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MulRegression = New System.Windows.Forms.MenuItem
        Me.LoadLastImage = New System.Windows.Forms.MenuItem
        Me.CallArchive = New System.Windows.Forms.MenuItem
        Me.ToEntryBlock = New System.Windows.Forms.MenuItem
        Me.TimeStampPostLabel = New System.Windows.Forms.MenuItem
        Me.Exit2 = New System.Windows.Forms.MenuItem
        Me.Equations = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.SIN = New System.Windows.Forms.MenuItem
        Me.COS = New System.Windows.Forms.MenuItem
        Me.TAN = New System.Windows.Forms.MenuItem
        Me.SINone = New System.Windows.Forms.MenuItem
        Me.COSone = New System.Windows.Forms.MenuItem
        Me.TANone = New System.Windows.Forms.MenuItem
        Me.SINH = New System.Windows.Forms.MenuItem
        Me.COSH = New System.Windows.Forms.MenuItem
        Me.TANH = New System.Windows.Forms.MenuItem
        Me.SINHone = New System.Windows.Forms.MenuItem
        Me.COSHone = New System.Windows.Forms.MenuItem
        Me.TANHone = New System.Windows.Forms.MenuItem
        Me.SEC = New System.Windows.Forms.MenuItem
        Me.CSC = New System.Windows.Forms.MenuItem
        Me.COT = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.Log = New System.Windows.Forms.MenuItem
        Me.Ln = New System.Windows.Forms.MenuItem
        Me.TentoX = New System.Windows.Forms.MenuItem
        Me.etox = New System.Windows.Forms.MenuItem
        Me.Factorial = New System.Windows.Forms.MenuItem
        Me.degFtoC = New System.Windows.Forms.MenuItem
        Me.degCtoF = New System.Windows.Forms.MenuItem
        Me.degCtoK = New System.Windows.Forms.MenuItem
        Me.KtodegC = New System.Windows.Forms.MenuItem
        Me.FTtoMTRS = New System.Windows.Forms.MenuItem
        Me.MTRStoFT = New System.Windows.Forms.MenuItem
        Me.LTRStoQRTS = New System.Windows.Forms.MenuItem
        Me.QRTStoLTRS = New System.Windows.Forms.MenuItem
        Me.KGtoLBS = New System.Windows.Forms.MenuItem
        Me.LBStoKG = New System.Windows.Forms.MenuItem
        Me.DEGtoRAD = New System.Windows.Forms.MenuItem
        Me.RADtoDEG = New System.Windows.Forms.MenuItem
        Me.CALtoJLE = New System.Windows.Forms.MenuItem
        Me.JLEtoCAL = New System.Windows.Forms.MenuItem
        Me.ATMtoPAS = New System.Windows.Forms.MenuItem
        Me.PAStoATM = New System.Windows.Forms.MenuItem
        Me.DECtoMinSec = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.EarthGrav = New System.Windows.Forms.MenuItem
        Me.AMU = New System.Windows.Forms.MenuItem
        Me.Avogadro = New System.Windows.Forms.MenuItem
        Me.Boltzman = New System.Windows.Forms.MenuItem
        Me.Electron = New System.Windows.Forms.MenuItem
        Me.Coulomb = New System.Windows.Forms.MenuItem
        Me.Permit = New System.Windows.Forms.MenuItem
        Me.MassElec = New System.Windows.Forms.MenuItem
        Me.Faraday = New System.Windows.Forms.MenuItem
        Me.GasConst1 = New System.Windows.Forms.MenuItem
        Me.GasConst2 = New System.Windows.Forms.MenuItem
        Me.GravConst = New System.Windows.Forms.MenuItem
        Me.mu0 = New System.Windows.Forms.MenuItem
        Me.natloge = New System.Windows.Forms.MenuItem
        Me.Neutron = New System.Windows.Forms.MenuItem
        Me.pipipi = New System.Windows.Forms.MenuItem
        Me.Planck = New System.Windows.Forms.MenuItem
        Me.Proton = New System.Windows.Forms.MenuItem
        Me.Light = New System.Windows.Forms.MenuItem
        Me.RandomLetters = New System.Windows.Forms.MenuItem
        Me.Randnum = New System.Windows.Forms.MenuItem
        Me.Rydberg = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.Quadratic2 = New System.Windows.Forms.MenuItem
        Me.Cubic2 = New System.Windows.Forms.MenuItem
        Me.Line2 = New System.Windows.Forms.MenuItem
        Me.Plane2 = New System.Windows.Forms.MenuItem
        Me.Bessel2 = New System.Windows.Forms.MenuItem
        Me.PrimeNumber = New System.Windows.Forms.MenuItem
        Me.givenYsolveforX = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MolecularWt = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.LAtmKelvin = New System.Windows.Forms.MenuItem
        Me.LAtmCelsius = New System.Windows.Forms.MenuItem
        Me.Graphic = New System.Windows.Forms.MenuItem
        Me.SimpleXY = New System.Windows.Forms.MenuItem
        Me.NextXY = New System.Windows.Forms.MenuItem
        Me.AssignXfactor = New System.Windows.Forms.MenuItem
        Me.AssignLowerX = New System.Windows.Forms.MenuItem
        Me.AssignUpperX = New System.Windows.Forms.MenuItem
        Me.ClearShadingLimits = New System.Windows.Forms.MenuItem
        Me.LINEfDATA = New System.Windows.Forms.MenuItem
        Me.PieChart = New System.Windows.Forms.MenuItem
        Me.BarGraph = New System.Windows.Forms.MenuItem
        Me.CallWindow = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.CashFlow = New System.Windows.Forms.MenuItem
        Me.BondPrice = New System.Windows.Forms.MenuItem
        Me.depreciation = New System.Windows.Forms.MenuItem
        Me.SLdepreciation = New System.Windows.Forms.MenuItem
        Me.SumYearsDeprec = New System.Windows.Forms.MenuItem
        Me.decliningbalance = New System.Windows.Forms.MenuItem
        Me.DecBalvSL = New System.Windows.Forms.MenuItem
        Me.DaysBetweenDates = New System.Windows.Forms.MenuItem
        Me.DateFromDays = New System.Windows.Forms.MenuItem
        Me.DayOfWeek = New System.Windows.Forms.MenuItem
        Me.JulianDates = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.Meangroup2 = New System.Windows.Forms.MenuItem
        Me.VarianceGroup2 = New System.Windows.Forms.MenuItem
        Me.StdDevGroup2 = New System.Windows.Forms.MenuItem
        Me.RMSgroup2 = New System.Windows.Forms.MenuItem
        Me.mediangroup2 = New System.Windows.Forms.MenuItem
        Me.modegroup2 = New System.Windows.Forms.MenuItem
        Me.NormalCurve = New System.Windows.Forms.MenuItem
        Me.parabola = New System.Windows.Forms.MenuItem
        Me.UserCurve = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.FutureValue = New System.Windows.Forms.MenuItem
        Me.PresentValue2 = New System.Windows.Forms.MenuItem
        Me.InterestSingleValue2 = New System.Windows.Forms.MenuItem
        Me.PeriodSingleValue2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MortgagePayment2 = New System.Windows.Forms.MenuItem
        Me.MaxLoan = New System.Windows.Forms.MenuItem
        Me.MaxInterest = New System.Windows.Forms.MenuItem
        Me.MaxPeriods = New System.Windows.Forms.MenuItem
        Me.Amortize2 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.AnnuityFuture2 = New System.Windows.Forms.MenuItem
        Me.ReqPayment2 = New System.Windows.Forms.MenuItem
        Me.Intfutvalann2 = New System.Windows.Forms.MenuItem
        Me.FVperiods2 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.Apresvalue2 = New System.Windows.Forms.MenuItem
        Me.MaxWithdrawal2 = New System.Windows.Forms.MenuItem
        Me.interestannuities2 = New System.Windows.Forms.MenuItem
        Me.PVperiods2 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.BrazilianDollar = New System.Windows.Forms.MenuItem
        Me.BritishPound = New System.Windows.Forms.MenuItem
        Me.ChineseYuan = New System.Windows.Forms.MenuItem
        Me.USAdollar = New System.Windows.Forms.MenuItem
        Me.EuropeanEuro = New System.Windows.Forms.MenuItem
        Me.IndianRupees = New System.Windows.Forms.MenuItem
        Me.Japan = New System.Windows.Forms.MenuItem
        Me.nonCurrency = New System.Windows.Forms.MenuItem
        Me.SelectRadians = New System.Windows.Forms.MenuItem
        Me.helphelp = New System.Windows.Forms.MenuItem
        Me.help = New System.Windows.Forms.MenuItem
        Me.Register = New System.Windows.Forms.MenuItem
        Me.About = New System.Windows.Forms.MenuItem
        Me.MakeRegistration = New System.Windows.Forms.MenuItem
        Me.LimitFunction = New System.Windows.Forms.MenuItem
        Me.FindRegNum = New System.Windows.Forms.MenuItem
        Me.Advert = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.ebox = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.DoubleClear = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'multipleregression
        '
        Me.multipleregression.BackColor = System.Drawing.SystemColors.Control
        Me.multipleregression.Cursor = System.Windows.Forms.Cursors.Default
        Me.multipleregression.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.multipleregression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.multipleregression.Location = New System.Drawing.Point(360, 240)
        Me.multipleregression.Name = "multipleregression"
        Me.multipleregression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.multipleregression.Size = New System.Drawing.Size(33, 33)
        Me.multipleregression.TabIndex = 61
        Me.multipleregression.TabStop = False
        Me.multipleregression.Text = "Mreg"
        Me.ToolTip1.SetToolTip(Me.multipleregression, "Multiple Regression.  (F12 key)")
        '
        'Conversion_Renamed
        '
        Me.Conversion_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.Conversion_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Conversion_Renamed.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conversion_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Conversion_Renamed.Location = New System.Drawing.Point(232, 216)
        Me.Conversion_Renamed.Name = "Conversion_Renamed"
        Me.Conversion_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Conversion_Renamed.Size = New System.Drawing.Size(33, 25)
        Me.Conversion_Renamed.TabIndex = 56
        Me.Conversion_Renamed.TabStop = False
        Me.Conversion_Renamed.Text = "log"
        Me.ToolTip1.SetToolTip(Me.Conversion_Renamed, "Conversion Functions ( 'n' key)")
        '
        'regression
        '
        Me.regression.BackColor = System.Drawing.SystemColors.Control
        Me.regression.Cursor = System.Windows.Forms.Cursors.Default
        Me.regression.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.regression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.regression.Location = New System.Drawing.Point(360, 216)
        Me.regression.Name = "regression"
        Me.regression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.regression.Size = New System.Drawing.Size(33, 25)
        Me.regression.TabIndex = 54
        Me.regression.TabStop = False
        Me.regression.Text = "Lreg"
        Me.ToolTip1.SetToolTip(Me.regression, "Linear Least Squares Regression (F11 key)")
        '
        'mean
        '
        Me.mean.BackColor = System.Drawing.SystemColors.Control
        Me.mean.Cursor = System.Windows.Forms.Cursors.Default
        Me.mean.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mean.ForeColor = System.Drawing.SystemColors.ControlText
        Me.mean.Location = New System.Drawing.Point(328, 216)
        Me.mean.Name = "mean"
        Me.mean.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mean.Size = New System.Drawing.Size(33, 25)
        Me.mean.TabIndex = 53
        Me.mean.TabStop = False
        Me.mean.Text = "stat"
        Me.ToolTip1.SetToolTip(Me.mean, "Mean(),Variance(s2), Standard Deviation(s), Root Mean Square(rms), median (med) " & _
                "and mode (mde)  (F10 key)")
        '
        'Interest
        '
        Me.Interest.BackColor = System.Drawing.SystemColors.Control
        Me.Interest.Cursor = System.Windows.Forms.Cursors.Default
        Me.Interest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Interest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Interest.Location = New System.Drawing.Point(296, 216)
        Me.Interest.Name = "Interest"
        Me.Interest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Interest.Size = New System.Drawing.Size(33, 25)
        Me.Interest.TabIndex = 51
        Me.Interest.TabStop = False
        Me.Interest.Text = "Int."
        Me.ToolTip1.SetToolTip(Me.Interest, "Future Value (Compound Interest)  (no  key)")
        '
        'konstant
        '
        Me.konstant.BackColor = System.Drawing.SystemColors.Control
        Me.konstant.Cursor = System.Windows.Forms.Cursors.Default
        Me.konstant.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.konstant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.konstant.Location = New System.Drawing.Point(200, 160)
        Me.konstant.Name = "konstant"
        Me.konstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.konstant.Size = New System.Drawing.Size(33, 25)
        Me.konstant.TabIndex = 50
        Me.konstant.TabStop = False
        Me.konstant.Text = "K -"
        Me.ToolTip1.SetToolTip(Me.konstant, "activate constant (F9 key)")
        '
        'ythpower
        '
        Me.ythpower.BackColor = System.Drawing.SystemColors.Control
        Me.ythpower.Cursor = System.Windows.Forms.Cursors.Default
        Me.ythpower.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ythpower.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ythpower.Location = New System.Drawing.Point(360, 192)
        Me.ythpower.Name = "ythpower"
        Me.ythpower.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ythpower.Size = New System.Drawing.Size(33, 25)
        Me.ythpower.TabIndex = 49
        Me.ythpower.TabStop = False
        Me.ythpower.Text = "x^y"
        Me.ToolTip1.SetToolTip(Me.ythpower, "raise x to the yth power (F8 or ^ keys)")
        '
        'trigfunction
        '
        Me.trigfunction.BackColor = System.Drawing.SystemColors.Control
        Me.trigfunction.Cursor = System.Windows.Forms.Cursors.Default
        Me.trigfunction.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trigfunction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trigfunction.Location = New System.Drawing.Point(200, 216)
        Me.trigfunction.Name = "trigfunction"
        Me.trigfunction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.trigfunction.Size = New System.Drawing.Size(33, 25)
        Me.trigfunction.TabIndex = 46
        Me.trigfunction.TabStop = False
        Me.trigfunction.Text = "cos"
        Me.ToolTip1.SetToolTip(Me.trigfunction, "Trigonometric Functions ( 'b' key)")
        '
        'constants_Renamed
        '
        Me.constants_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.constants_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.constants_Renamed.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.constants_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.constants_Renamed.Location = New System.Drawing.Point(264, 216)
        Me.constants_Renamed.Name = "constants_Renamed"
        Me.constants_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.constants_Renamed.Size = New System.Drawing.Size(33, 25)
        Me.constants_Renamed.TabIndex = 44
        Me.constants_Renamed.TabStop = False
        Me.constants_Renamed.Text = "pi"
        Me.ToolTip1.SetToolTip(Me.constants_Renamed, "Constants  (no keyboard key)")
        '
        'X2function
        '
        Me.X2function.BackColor = System.Drawing.SystemColors.Control
        Me.X2function.Cursor = System.Windows.Forms.Cursors.Default
        Me.X2function.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.X2function.ForeColor = System.Drawing.SystemColors.ControlText
        Me.X2function.Location = New System.Drawing.Point(264, 192)
        Me.X2function.Name = "X2function"
        Me.X2function.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.X2function.Size = New System.Drawing.Size(33, 25)
        Me.X2function.TabIndex = 36
        Me.X2function.TabStop = False
        Me.X2function.Text = "X2"
        Me.ToolTip1.SetToolTip(Me.X2function, "X squared  (F5, d keys)")
        '
        'squareroot
        '
        Me.squareroot.BackColor = System.Drawing.SystemColors.Control
        Me.squareroot.Cursor = System.Windows.Forms.Cursors.Default
        Me.squareroot.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.squareroot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.squareroot.Location = New System.Drawing.Point(296, 192)
        Me.squareroot.Name = "squareroot"
        Me.squareroot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.squareroot.Size = New System.Drawing.Size(33, 25)
        Me.squareroot.TabIndex = 35
        Me.squareroot.TabStop = False
        Me.squareroot.Text = "sqrt"
        Me.ToolTip1.SetToolTip(Me.squareroot, "squareroot (F6 or q keys)")
        '
        'inverse
        '
        Me.inverse.BackColor = System.Drawing.SystemColors.Control
        Me.inverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.inverse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.inverse.Location = New System.Drawing.Point(328, 192)
        Me.inverse.Name = "inverse"
        Me.inverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.inverse.Size = New System.Drawing.Size(33, 25)
        Me.inverse.TabIndex = 34
        Me.inverse.TabStop = False
        Me.inverse.Text = "1/X"
        Me.ToolTip1.SetToolTip(Me.inverse, "inverse (F7 or v keys)")
        '
        'backspace
        '
        Me.backspace.BackColor = System.Drawing.SystemColors.Control
        Me.backspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.backspace.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.backspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.backspace.Location = New System.Drawing.Point(296, 64)
        Me.backspace.Name = "backspace"
        Me.backspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.backspace.Size = New System.Drawing.Size(33, 25)
        Me.backspace.TabIndex = 32
        Me.backspace.TabStop = False
        Me.backspace.Text = "BS"
        Me.ToolTip1.SetToolTip(Me.backspace, "Backspace in display  (backspace key).")
        '
        'ClearList
        '
        Me.ClearList.BackColor = System.Drawing.SystemColors.Control
        Me.ClearList.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearList.Location = New System.Drawing.Point(264, 64)
        Me.ClearList.Name = "ClearList"
        Me.ClearList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearList.Size = New System.Drawing.Size(33, 25)
        Me.ClearList.TabIndex = 16
        Me.ClearList.TabStop = False
        Me.ClearList.Text = "CT"
        Me.ToolTip1.SetToolTip(Me.ClearList, "Clear Tape and Graphics window - (papertape saved to archive)  ( 'x' key with num" & _
                "bers in display.)")
        '
        'clear
        '
        Me.clear.BackColor = System.Drawing.SystemColors.Control
        Me.clear.Cursor = System.Windows.Forms.Cursors.Default
        Me.clear.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.clear.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.clear.Location = New System.Drawing.Point(232, 64)
        Me.clear.Name = "clear"
        Me.clear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clear.Size = New System.Drawing.Size(33, 25)
        Me.clear.TabIndex = 19
        Me.clear.TabStop = False
        Me.clear.Text = "C"
        Me.ToolTip1.SetToolTip(Me.clear, "Clear calculator  ('c' key.)")
        '
        'percent
        '
        Me.percent.BackColor = System.Drawing.SystemColors.Control
        Me.percent.Cursor = System.Windows.Forms.Cursors.Default
        Me.percent.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.percent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.percent.Location = New System.Drawing.Point(360, 160)
        Me.percent.Name = "percent"
        Me.percent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.percent.Size = New System.Drawing.Size(33, 25)
        Me.percent.TabIndex = 45
        Me.percent.TabStop = False
        Me.percent.Text = "%"
        Me.ToolTip1.SetToolTip(Me.percent, "Pie Chart functionality and percent button in place of equals button ( % key. shi" & _
                "ft 5)")
        '
        'CP
        '
        Me.CP.BackColor = System.Drawing.SystemColors.Control
        Me.CP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CP.Location = New System.Drawing.Point(376, 136)
        Me.CP.Name = "CP"
        Me.CP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CP.Size = New System.Drawing.Size(17, 25)
        Me.CP.TabIndex = 43
        Me.CP.TabStop = False
        Me.CP.Text = ")"
        Me.ToolTip1.SetToolTip(Me.CP, "close parenthesis. ], ) or } keys.")
        '
        'OP
        '
        Me.OP.BackColor = System.Drawing.SystemColors.Control
        Me.OP.Cursor = System.Windows.Forms.Cursors.Default
        Me.OP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OP.Location = New System.Drawing.Point(360, 136)
        Me.OP.Name = "OP"
        Me.OP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OP.Size = New System.Drawing.Size(17, 25)
        Me.OP.TabIndex = 42
        Me.OP.TabStop = False
        Me.OP.Text = "("
        Me.ToolTip1.SetToolTip(Me.OP, "open parenthesis.  [, ( or { keys.")
        '
        'labelcmd
        '
        Me.labelcmd.BackColor = System.Drawing.SystemColors.Control
        Me.labelcmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelcmd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelcmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelcmd.Location = New System.Drawing.Point(200, 192)
        Me.labelcmd.Name = "labelcmd"
        Me.labelcmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelcmd.Size = New System.Drawing.Size(32, 25)
        Me.labelcmd.TabIndex = 41
        Me.labelcmd.TabStop = False
        Me.labelcmd.Tag = ""
        Me.labelcmd.Text = "P.L."
        Me.ToolTip1.SetToolTip(Me.labelcmd, "POST LABEL. Posts display contents to papertape (delete key). Used in regression" & _
                ".")
        '
        'exponent
        '
        Me.exponent.BackColor = System.Drawing.SystemColors.Control
        Me.exponent.Cursor = System.Windows.Forms.Cursors.Default
        Me.exponent.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exponent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.exponent.Location = New System.Drawing.Point(360, 64)
        Me.exponent.Name = "exponent"
        Me.exponent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.exponent.Size = New System.Drawing.Size(33, 25)
        Me.exponent.TabIndex = 29
        Me.exponent.TabStop = False
        Me.exponent.Text = "exp"
        Me.ToolTip1.SetToolTip(Me.exponent, "Scientific Notation  ('e' key). Not for Currency mode.")
        '
        'setmemory
        '
        Me.setmemory.BackColor = System.Drawing.SystemColors.Control
        Me.setmemory.Cursor = System.Windows.Forms.Cursors.Default
        Me.setmemory.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.setmemory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.setmemory.Location = New System.Drawing.Point(200, 64)
        Me.setmemory.Name = "setmemory"
        Me.setmemory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.setmemory.Size = New System.Drawing.Size(33, 25)
        Me.setmemory.TabIndex = 24
        Me.setmemory.TabStop = False
        Me.setmemory.Text = "mem"
        Me.ToolTip1.SetToolTip(Me.setmemory, "Send value in display to memory location (F1 key.)")
        '
        'readmemory
        '
        Me.readmemory.BackColor = System.Drawing.SystemColors.Control
        Me.readmemory.Cursor = System.Windows.Forms.Cursors.Default
        Me.readmemory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.readmemory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.readmemory.Location = New System.Drawing.Point(200, 88)
        Me.readmemory.Name = "readmemory"
        Me.readmemory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.readmemory.Size = New System.Drawing.Size(33, 25)
        Me.readmemory.TabIndex = 23
        Me.readmemory.TabStop = False
        Me.readmemory.Text = "MR"
        Me.ToolTip1.SetToolTip(Me.readmemory, "read numbers from memory to display (F4 key).")
        '
        'submemory
        '
        Me.submemory.BackColor = System.Drawing.SystemColors.Control
        Me.submemory.Cursor = System.Windows.Forms.Cursors.Default
        Me.submemory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.submemory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.submemory.Location = New System.Drawing.Point(200, 136)
        Me.submemory.Name = "submemory"
        Me.submemory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.submemory.Size = New System.Drawing.Size(33, 25)
        Me.submemory.TabIndex = 22
        Me.submemory.TabStop = False
        Me.submemory.Text = "M-"
        Me.ToolTip1.SetToolTip(Me.submemory, "subtract text/numbers from memory (F3 key). Decimals only.")
        '
        'addmemory
        '
        Me.addmemory.BackColor = System.Drawing.SystemColors.Control
        Me.addmemory.Cursor = System.Windows.Forms.Cursors.Default
        Me.addmemory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addmemory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addmemory.Location = New System.Drawing.Point(200, 112)
        Me.addmemory.Name = "addmemory"
        Me.addmemory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addmemory.Size = New System.Drawing.Size(33, 25)
        Me.addmemory.TabIndex = 21
        Me.addmemory.TabStop = False
        Me.addmemory.Text = "M+"
        Me.ToolTip1.SetToolTip(Me.addmemory, "add text/ numbers to memory (F2 key). Decimals only.")
        '
        'negexp
        '
        Me.negexp.BackColor = System.Drawing.SystemColors.Control
        Me.negexp.Cursor = System.Windows.Forms.Cursors.Default
        Me.negexp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.negexp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.negexp.Location = New System.Drawing.Point(360, 88)
        Me.negexp.Name = "negexp"
        Me.negexp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.negexp.Size = New System.Drawing.Size(33, 25)
        Me.negexp.TabIndex = 20
        Me.negexp.TabStop = False
        Me.negexp.Text = "-exp"
        Me.ToolTip1.SetToolTip(Me.negexp, "Change sign of scientific notation exponent (` key)")
        '
        'plusminus
        '
        Me.plusminus.BackColor = System.Drawing.SystemColors.Control
        Me.plusminus.Cursor = System.Windows.Forms.Cursors.Default
        Me.plusminus.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plusminus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.plusminus.Location = New System.Drawing.Point(232, 160)
        Me.plusminus.Name = "plusminus"
        Me.plusminus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.plusminus.Size = New System.Drawing.Size(33, 25)
        Me.plusminus.TabIndex = 15
        Me.plusminus.TabStop = False
        Me.plusminus.Text = "+/-"
        Me.ToolTip1.SetToolTip(Me.plusminus, "change sign (letter s key.)")
        '
        'plus
        '
        Me.plus.BackColor = System.Drawing.SystemColors.Control
        Me.plus.Cursor = System.Windows.Forms.Cursors.Default
        Me.plus.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.plus.Location = New System.Drawing.Point(328, 136)
        Me.plus.Name = "plus"
        Me.plus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.plus.Size = New System.Drawing.Size(33, 25)
        Me.plus.TabIndex = 8
        Me.plus.TabStop = False
        Me.plus.Text = "+"
        Me.ToolTip1.SetToolTip(Me.plus, "add ( + key)")
        '
        'minus
        '
        Me.minus.BackColor = System.Drawing.SystemColors.Control
        Me.minus.Cursor = System.Windows.Forms.Cursors.Default
        Me.minus.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.minus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.minus.Location = New System.Drawing.Point(328, 112)
        Me.minus.Name = "minus"
        Me.minus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.minus.Size = New System.Drawing.Size(33, 25)
        Me.minus.TabIndex = 4
        Me.minus.TabStop = False
        Me.minus.Text = "-"
        Me.ToolTip1.SetToolTip(Me.minus, "subtract ( - key)")
        '
        'times
        '
        Me.times.BackColor = System.Drawing.SystemColors.Control
        Me.times.Cursor = System.Windows.Forms.Cursors.Default
        Me.times.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.times.ForeColor = System.Drawing.SystemColors.ControlText
        Me.times.Location = New System.Drawing.Point(328, 88)
        Me.times.Name = "times"
        Me.times.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.times.Size = New System.Drawing.Size(33, 25)
        Me.times.TabIndex = 3
        Me.times.TabStop = False
        Me.times.Text = "*"
        Me.ToolTip1.SetToolTip(Me.times, "multiply ( * key)")
        '
        'divide
        '
        Me.divide.BackColor = System.Drawing.SystemColors.Control
        Me.divide.Cursor = System.Windows.Forms.Cursors.Default
        Me.divide.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.divide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.divide.Location = New System.Drawing.Point(328, 64)
        Me.divide.Name = "divide"
        Me.divide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.divide.Size = New System.Drawing.Size(33, 25)
        Me.divide.TabIndex = 50
        Me.divide.TabStop = False
        Me.divide.Text = "÷"
        Me.ToolTip1.SetToolTip(Me.divide, "divide ( / key)")
        '
        'equal
        '
        Me.equal.BackColor = System.Drawing.SystemColors.Control
        Me.equal.Cursor = System.Windows.Forms.Cursors.Default
        Me.equal.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.equal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.equal.Location = New System.Drawing.Point(328, 160)
        Me.equal.Name = "equal"
        Me.equal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.equal.Size = New System.Drawing.Size(33, 25)
        Me.equal.TabIndex = 12
        Me.equal.Text = "="
        Me.ToolTip1.SetToolTip(Me.equal, "equals ( = or enter key)")
        '
        'trigback
        '
        Me.trigback.BackColor = System.Drawing.SystemColors.Control
        Me.trigback.Cursor = System.Windows.Forms.Cursors.Default
        Me.trigback.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trigback.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trigback.Location = New System.Drawing.Point(200, 256)
        Me.trigback.Name = "trigback"
        Me.trigback.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.trigback.Size = New System.Drawing.Size(33, 17)
        Me.trigback.TabIndex = 60
        Me.trigback.TabStop = False
        Me.trigback.Text = "v"
        Me.ToolTip1.SetToolTip(Me.trigback, "scroll down trig functions")
        '
        'conversionreverse
        '
        Me.conversionreverse.BackColor = System.Drawing.SystemColors.Control
        Me.conversionreverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.conversionreverse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conversionreverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.conversionreverse.Location = New System.Drawing.Point(232, 256)
        Me.conversionreverse.Name = "conversionreverse"
        Me.conversionreverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.conversionreverse.Size = New System.Drawing.Size(33, 17)
        Me.conversionreverse.TabIndex = 59
        Me.conversionreverse.TabStop = False
        Me.conversionreverse.Text = "v"
        Me.ToolTip1.SetToolTip(Me.conversionreverse, "scroll down conversion factors")
        '
        'cnstntreverse
        '
        Me.cnstntreverse.BackColor = System.Drawing.SystemColors.Control
        Me.cnstntreverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnstntreverse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cnstntreverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cnstntreverse.Location = New System.Drawing.Point(264, 256)
        Me.cnstntreverse.Name = "cnstntreverse"
        Me.cnstntreverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnstntreverse.Size = New System.Drawing.Size(33, 17)
        Me.cnstntreverse.TabIndex = 58
        Me.cnstntreverse.TabStop = False
        Me.cnstntreverse.Text = "v"
        Me.ToolTip1.SetToolTip(Me.cnstntreverse, "scroll down constants")
        '
        'ConversionAdv
        '
        Me.ConversionAdv.BackColor = System.Drawing.SystemColors.Control
        Me.ConversionAdv.Cursor = System.Windows.Forms.Cursors.Default
        Me.ConversionAdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConversionAdv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConversionAdv.Location = New System.Drawing.Point(232, 240)
        Me.ConversionAdv.Name = "ConversionAdv"
        Me.ConversionAdv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ConversionAdv.Size = New System.Drawing.Size(33, 17)
        Me.ConversionAdv.TabIndex = 57
        Me.ConversionAdv.TabStop = False
        Me.ConversionAdv.Text = "^"
        Me.ToolTip1.SetToolTip(Me.ConversionAdv, "scroll up conversion factors")
        '
        'memdown
        '
        Me.memdown.BackColor = System.Drawing.SystemColors.Control
        Me.memdown.Cursor = System.Windows.Forms.Cursors.Default
        Me.memdown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.memdown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.memdown.Location = New System.Drawing.Point(384, 328)
        Me.memdown.Name = "memdown"
        Me.memdown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.memdown.Size = New System.Drawing.Size(16, 17)
        Me.memdown.TabIndex = 55
        Me.memdown.TabStop = False
        Me.memdown.Text = "v"
        Me.ToolTip1.SetToolTip(Me.memdown, "decreases number of memory location (page down key)")
        '
        'selectMem
        '
        Me.selectMem.BackColor = System.Drawing.SystemColors.Control
        Me.selectMem.Cursor = System.Windows.Forms.Cursors.Default
        Me.selectMem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selectMem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.selectMem.Location = New System.Drawing.Point(384, 299)
        Me.selectMem.Name = "selectMem"
        Me.selectMem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.selectMem.Size = New System.Drawing.Size(16, 16)
        Me.selectMem.TabIndex = 52
        Me.selectMem.TabStop = False
        Me.selectMem.Text = "^"
        Me.ToolTip1.SetToolTip(Me.selectMem, " increases number of memory location (page up key)")
        '
        'cnstadv
        '
        Me.cnstadv.BackColor = System.Drawing.SystemColors.Control
        Me.cnstadv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnstadv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cnstadv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cnstadv.Location = New System.Drawing.Point(264, 240)
        Me.cnstadv.Name = "cnstadv"
        Me.cnstadv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnstadv.Size = New System.Drawing.Size(33, 17)
        Me.cnstadv.TabIndex = 48
        Me.cnstadv.TabStop = False
        Me.cnstadv.Text = "^"
        Me.ToolTip1.SetToolTip(Me.cnstadv, "scroll up constants")
        '
        'trigonometry
        '
        Me.trigonometry.BackColor = System.Drawing.SystemColors.Control
        Me.trigonometry.Cursor = System.Windows.Forms.Cursors.Default
        Me.trigonometry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trigonometry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trigonometry.Location = New System.Drawing.Point(200, 240)
        Me.trigonometry.Name = "trigonometry"
        Me.trigonometry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.trigonometry.Size = New System.Drawing.Size(33, 17)
        Me.trigonometry.TabIndex = 47
        Me.trigonometry.TabStop = False
        Me.trigonometry.Text = "^"
        Me.ToolTip1.SetToolTip(Me.trigonometry, "scroll up trig functions")
        '
        'chkcurrency
        '
        Me.chkcurrency.BackColor = System.Drawing.SystemColors.Control
        Me.chkcurrency.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkcurrency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcurrency.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkcurrency.Location = New System.Drawing.Point(200, 312)
        Me.chkcurrency.Name = "chkcurrency"
        Me.chkcurrency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkcurrency.Size = New System.Drawing.Size(16, 17)
        Me.chkcurrency.TabIndex = 39
        Me.chkcurrency.TabStop = False
        Me.chkcurrency.Text = "^"
        Me.ToolTip1.SetToolTip(Me.chkcurrency, "Increases number of decimal places on papertape")
        '
        'Exit_Renamed
        '
        Me.Exit_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.Exit_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Exit_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Exit_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Exit_Renamed.Location = New System.Drawing.Point(368, 32)
        Me.Exit_Renamed.Name = "Exit_Renamed"
        Me.Exit_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Exit_Renamed.Size = New System.Drawing.Size(33, 25)
        Me.Exit_Renamed.TabIndex = 33
        Me.Exit_Renamed.TabStop = False
        Me.Exit_Renamed.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.Exit_Renamed, "End program. Papertape saved to archive.")
        '
        'Savetape
        '
        Me.Savetape.BackColor = System.Drawing.SystemColors.Control
        Me.Savetape.Cursor = System.Windows.Forms.Cursors.Default
        Me.Savetape.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Savetape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Savetape.Location = New System.Drawing.Point(328, 240)
        Me.Savetape.Name = "Savetape"
        Me.Savetape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Savetape.Size = New System.Drawing.Size(32, 33)
        Me.Savetape.TabIndex = 30
        Me.Savetape.TabStop = False
        Me.Savetape.Text = "Sav Tap"
        Me.ToolTip1.SetToolTip(Me.Savetape, "SAVE TAPE - Saves displayed papertape (insert key).")
        '
        'chkcurdown
        '
        Me.chkcurdown.Location = New System.Drawing.Point(216, 312)
        Me.chkcurdown.Name = "chkcurdown"
        Me.chkcurdown.Size = New System.Drawing.Size(16, 16)
        Me.chkcurdown.TabIndex = 64
        Me.chkcurdown.TabStop = False
        Me.chkcurdown.Text = "v"
        Me.ToolTip1.SetToolTip(Me.chkcurdown, "Decreases number of decimal places on papertape")
        '
        'ENTER
        '
        Me.ENTER.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ENTER.Location = New System.Drawing.Point(280, 332)
        Me.ENTER.Name = "ENTER"
        Me.ENTER.TabIndex = 65
        Me.ENTER.Text = "ENTER"
        Me.ToolTip1.SetToolTip(Me.ENTER, "Enter key for special subroutines.  (Enter key).")
        Me.ENTER.Visible = False
        '
        'BASEset
        '
        Me.BASEset.BackColor = System.Drawing.SystemColors.Control
        Me.BASEset.Location = New System.Drawing.Point(296, 240)
        Me.BASEset.Name = "BASEset"
        Me.BASEset.Size = New System.Drawing.Size(32, 33)
        Me.BASEset.TabIndex = 66
        Me.BASEset.Text = "dec"
        Me.ToolTip1.SetToolTip(Me.BASEset, "'dec'imal, 'oct'al, 'bin'ary, 'hex'adecimal, TIMe. 'dec' only  for Currency mode." & _
                "")
        '
        'Decimalplaces
        '
        Me.Decimalplaces.AcceptsReturn = True
        Me.Decimalplaces.AutoSize = False
        Me.Decimalplaces.BackColor = System.Drawing.SystemColors.Window
        Me.Decimalplaces.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Decimalplaces.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Decimalplaces.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Decimalplaces.Location = New System.Drawing.Point(200, 288)
        Me.Decimalplaces.MaxLength = 0
        Me.Decimalplaces.Name = "Decimalplaces"
        Me.Decimalplaces.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Decimalplaces.Size = New System.Drawing.Size(20, 19)
        Me.Decimalplaces.TabIndex = 38
        Me.Decimalplaces.TabStop = False
        Me.Decimalplaces.Text = " 2"
        Me.ToolTip1.SetToolTip(Me.Decimalplaces, "On papertape.")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(220, 285)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(44, 25)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Decimal Places"
        Me.ToolTip1.SetToolTip(Me.Label2, "For values shown on papertape.")
        '
        'FunctionSender
        '
        Me.FunctionSender.Location = New System.Drawing.Point(232, 192)
        Me.FunctionSender.Name = "FunctionSender"
        Me.FunctionSender.Size = New System.Drawing.Size(32, 25)
        Me.FunctionSender.TabIndex = 69
        Me.FunctionSender.Text = "FN"
        Me.ToolTip1.SetToolTip(Me.FunctionSender, "User Functions follow "":"". Solves expression, for 'x', or curve fit parameters. " & _
                "(Enter key)")
        '
        'pickmem
        '
        Me.pickmem.Location = New System.Drawing.Point(384, 315)
        Me.pickmem.Name = "pickmem"
        Me.pickmem.Size = New System.Drawing.Size(16, 13)
        Me.pickmem.TabIndex = 68
        Me.pickmem.Text = "|"
        Me.ToolTip1.SetToolTip(Me.pickmem, "Reads single digit in display. Goes to that memory location.  (""z"").")
        '
        'Mem
        '
        Me.Mem.BackColor = System.Drawing.SystemColors.Window
        Me.Mem.Cursor = System.Windows.Forms.Cursors.Default
        Me.Mem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mem.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Mem.ItemHeight = 14
        Me.Mem.Location = New System.Drawing.Point(236, 312)
        Me.Mem.Name = "Mem"
        Me.Mem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mem.Size = New System.Drawing.Size(148, 18)
        Me.Mem.TabIndex = 26
        Me.Mem.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Mem, "Memory location contents. Values, words or equations.")
        '
        'lblMemory
        '
        Me.lblMemory.BackColor = System.Drawing.SystemColors.Control
        Me.lblMemory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMemory.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMemory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMemory.Location = New System.Drawing.Point(288, 296)
        Me.lblMemory.Name = "lblMemory"
        Me.lblMemory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMemory.Size = New System.Drawing.Size(80, 17)
        Me.lblMemory.TabIndex = 28
        Me.lblMemory.Text = "Memory - 0"
        Me.ToolTip1.SetToolTip(Me.lblMemory, "Memory location (0 through 9).")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(192, 328)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Currency"
        Me.ToolTip1.SetToolTip(Me.Label4, "Currency format for two decimal places only. ")
        '
        'decimal_Renamed
        '
        Me.decimal_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.decimal_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.decimal_Renamed.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.decimal_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.decimal_Renamed.Location = New System.Drawing.Point(296, 160)
        Me.decimal_Renamed.Name = "decimal_Renamed"
        Me.decimal_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.decimal_Renamed.Size = New System.Drawing.Size(33, 25)
        Me.decimal_Renamed.TabIndex = 13
        Me.decimal_Renamed.TabStop = False
        Me.decimal_Renamed.Text = "."
        Me.ToolTip1.SetToolTip(Me.decimal_Renamed, "Decimal point. Colon for time applications.")
        '
        'Bttni
        '
        Me.Bttni.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bttni.Location = New System.Drawing.Point(360, 112)
        Me.Bttni.Name = "Bttni"
        Me.Bttni.Size = New System.Drawing.Size(17, 25)
        Me.Bttni.TabIndex = 72
        Me.Bttni.Text = "i "
        Me.Bttni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Bttni, "Separates real and  imaginary.  Complex rectangular coordinates.")
        '
        'BttnP
        '
        Me.BttnP.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BttnP.Location = New System.Drawing.Point(376, 112)
        Me.BttnP.Name = "BttnP"
        Me.BttnP.Size = New System.Drawing.Size(17, 25)
        Me.BttnP.TabIndex = 73
        Me.BttnP.Text = "\"
        Me.BttnP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.BttnP, "Separates hypotenuse and angle(°). Complex polar coordinates.")
        '
        'papertape
        '
        Me.papertape.BackColor = System.Drawing.SystemColors.Window
        Me.papertape.Cursor = System.Windows.Forms.Cursors.Default
        Me.papertape.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.papertape.ForeColor = System.Drawing.SystemColors.WindowText
        Me.papertape.ItemHeight = 14
        Me.papertape.Location = New System.Drawing.Point(8, 8)
        Me.papertape.Name = "papertape"
        Me.papertape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.papertape.Size = New System.Drawing.Size(147, 340)
        Me.papertape.TabIndex = 25
        Me.papertape.TabStop = False
        Me.ToolTip1.SetToolTip(Me.papertape, """Papertape"". All entries recorded here.")
        '
        'Display
        '
        Me.Display.AcceptsReturn = True
        Me.Display.AutoSize = False
        Me.Display.BackColor = System.Drawing.Color.White
        Me.Display.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Display.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Display.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Display.Location = New System.Drawing.Point(160, 8)
        Me.Display.MaxLength = 0
        Me.Display.Name = "Display"
        Me.Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Display.Size = New System.Drawing.Size(203, 41)
        Me.Display.TabIndex = 0
        Me.Display.TabStop = False
        Me.Display.Text = ""
        Me.Display.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Display, "Display. Shows instructions or latest value.")
        '
        'GRbox
        '
        Me.GRbox.BackColor = System.Drawing.Color.White
        Me.GRbox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GRbox.Location = New System.Drawing.Point(8, 357)
        Me.GRbox.Name = "GRbox"
        Me.GRbox.Size = New System.Drawing.Size(392, 155)
        Me.GRbox.TabIndex = 74
        Me.GRbox.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GRbox, "Graphics Box. Lift bottom line to hide.")
        '
        'Scrolltape
        '
        Me.Scrolltape.Cursor = System.Windows.Forms.Cursors.Default
        Me.Scrolltape.LargeChange = 1
        Me.Scrolltape.Location = New System.Drawing.Point(168, 64)
        Me.Scrolltape.Maximum = 0
        Me.Scrolltape.Name = "Scrolltape"
        Me.Scrolltape.Size = New System.Drawing.Size(17, 281)
        Me.Scrolltape.TabIndex = 31
        '
        'bttn0
        '
        Me.bttn0.BackColor = System.Drawing.SystemColors.Control
        Me.bttn0.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn0.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn0.Location = New System.Drawing.Point(264, 160)
        Me.bttn0.Name = "bttn0"
        Me.bttn0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn0.Size = New System.Drawing.Size(33, 25)
        Me.bttn0.TabIndex = 14
        Me.bttn0.TabStop = False
        Me.bttn0.Text = "0"
        '
        'bttn1
        '
        Me.bttn1.BackColor = System.Drawing.SystemColors.Control
        Me.bttn1.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn1.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn1.Location = New System.Drawing.Point(232, 136)
        Me.bttn1.Name = "bttn1"
        Me.bttn1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn1.Size = New System.Drawing.Size(33, 25)
        Me.bttn1.TabIndex = 11
        Me.bttn1.TabStop = False
        Me.bttn1.Text = "1"
        '
        'bttn2
        '
        Me.bttn2.BackColor = System.Drawing.SystemColors.Control
        Me.bttn2.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn2.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn2.Location = New System.Drawing.Point(264, 136)
        Me.bttn2.Name = "bttn2"
        Me.bttn2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn2.Size = New System.Drawing.Size(33, 25)
        Me.bttn2.TabIndex = 10
        Me.bttn2.TabStop = False
        Me.bttn2.Text = "2"
        '
        'bttn3
        '
        Me.bttn3.BackColor = System.Drawing.SystemColors.Control
        Me.bttn3.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn3.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn3.Location = New System.Drawing.Point(296, 136)
        Me.bttn3.Name = "bttn3"
        Me.bttn3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn3.Size = New System.Drawing.Size(33, 25)
        Me.bttn3.TabIndex = 9
        Me.bttn3.TabStop = False
        Me.bttn3.Text = "3"
        '
        'bttn4
        '
        Me.bttn4.BackColor = System.Drawing.SystemColors.Control
        Me.bttn4.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn4.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn4.Location = New System.Drawing.Point(232, 112)
        Me.bttn4.Name = "bttn4"
        Me.bttn4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn4.Size = New System.Drawing.Size(33, 25)
        Me.bttn4.TabIndex = 7
        Me.bttn4.TabStop = False
        Me.bttn4.Text = "4"
        '
        'bttn5
        '
        Me.bttn5.BackColor = System.Drawing.SystemColors.Control
        Me.bttn5.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn5.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn5.Location = New System.Drawing.Point(264, 112)
        Me.bttn5.Name = "bttn5"
        Me.bttn5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn5.Size = New System.Drawing.Size(33, 25)
        Me.bttn5.TabIndex = 5
        Me.bttn5.TabStop = False
        Me.bttn5.Text = "5"
        '
        'bttn6
        '
        Me.bttn6.BackColor = System.Drawing.SystemColors.Control
        Me.bttn6.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn6.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn6.Location = New System.Drawing.Point(296, 112)
        Me.bttn6.Name = "bttn6"
        Me.bttn6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn6.Size = New System.Drawing.Size(33, 25)
        Me.bttn6.TabIndex = 6
        Me.bttn6.TabStop = False
        Me.bttn6.Text = "6"
        '
        'bttn9
        '
        Me.bttn9.BackColor = System.Drawing.SystemColors.Control
        Me.bttn9.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn9.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn9.Location = New System.Drawing.Point(296, 88)
        Me.bttn9.Name = "bttn9"
        Me.bttn9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn9.Size = New System.Drawing.Size(33, 25)
        Me.bttn9.TabIndex = 2
        Me.bttn9.TabStop = False
        Me.bttn9.Text = "9"
        '
        'bttn8
        '
        Me.bttn8.BackColor = System.Drawing.SystemColors.Control
        Me.bttn8.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn8.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn8.Location = New System.Drawing.Point(264, 88)
        Me.bttn8.Name = "bttn8"
        Me.bttn8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn8.Size = New System.Drawing.Size(33, 25)
        Me.bttn8.TabIndex = 1
        Me.bttn8.TabStop = False
        Me.bttn8.Text = "8"
        '
        'bttn7
        '
        Me.bttn7.BackColor = System.Drawing.SystemColors.Control
        Me.bttn7.Cursor = System.Windows.Forms.Cursors.Default
        Me.bttn7.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttn7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bttn7.Location = New System.Drawing.Point(232, 88)
        Me.bttn7.Name = "bttn7"
        Me.bttn7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bttn7.Size = New System.Drawing.Size(33, 25)
        Me.bttn7.TabIndex = 18
        Me.bttn7.TabStop = False
        Me.bttn7.Text = "7"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(104, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 33)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Label3"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(112, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 33)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Label1"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.file, Me.Equations, Me.helphelp, Me.Advert, Me.MenuItem12})
        '
        'file
        '
        Me.file.Index = 0
        Me.file.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.loadtape, Me.ReloadOthertape, Me.Loadload, Me.LoadMemoryfrom, Me.SaveMemory, Me.SaveMemoryTo, Me.SaveImage, Me.SaveImageAs, Me.LoadImagefromFile, Me.DataLoader, Me.LoadLastImage, Me.CallArchive, Me.ToEntryBlock, Me.TimeStampPostLabel, Me.Exit2})
        Me.file.Text = "File"
        '
        'loadtape
        '
        Me.loadtape.Index = 0
        Me.loadtape.Text = "Reload Last Saved Tape"
        '
        'ReloadOthertape
        '
        Me.ReloadOthertape.Index = 1
        Me.ReloadOthertape.Text = "Reload Other Tape"
        '
        'Loadload
        '
        Me.Loadload.Index = 2
        Me.Loadload.Text = "Load Memory"
        '
        'LoadMemoryfrom
        '
        Me.LoadMemoryfrom.Index = 3
        Me.LoadMemoryfrom.Text = "Load Memory From File"
        '
        'SaveMemory
        '
        Me.SaveMemory.Index = 4
        Me.SaveMemory.Text = "Save Memory"
        '
        'SaveMemoryTo
        '
        Me.SaveMemoryTo.Index = 5
        Me.SaveMemoryTo.Text = "Save Memory To File"
        '
        'SaveImage
        '
        Me.SaveImage.Index = 6
        Me.SaveImage.Text = "Save Image"
        '
        'SaveImageAs
        '
        Me.SaveImageAs.Index = 7
        Me.SaveImageAs.Text = "Save Image To File"
        '
        'LoadImagefromFile
        '
        Me.LoadImagefromFile.Enabled = False
        Me.LoadImagefromFile.Index = 8
        Me.LoadImagefromFile.Text = "Load Image from File"
        Me.LoadImagefromFile.Visible = False
        '
        'DataLoader
        '
        Me.DataLoader.Index = 9
        Me.DataLoader.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.LoadMatrix, Me.MenuItem13, Me.DisplayBARGRAPH, Me.DisplaybyPieChart, Me.Summation, Me.Mean2, Me.Variance2, Me.StandarddDev, Me.Rootmeansquare, Me.Median2, Me.Mode2, Me.UserDefFunc, Me.MenuItem14, Me.DisplayData, Me.LinRegression, Me.UDF2col, Me.GroupDataStats7, Me.MenuItem16, Me.MenuItem15, Me.MulRegression})
        Me.DataLoader.Text = "Load Numerical Data for ..."
        '
        'LoadMatrix
        '
        Me.LoadMatrix.Index = 0
        Me.LoadMatrix.Text = "Matrix Algebra"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "--- One column of data ---"
        '
        'DisplayBARGRAPH
        '
        Me.DisplayBARGRAPH.Index = 2
        Me.DisplayBARGRAPH.Text = "Display by Bar Graph"
        '
        'DisplaybyPieChart
        '
        Me.DisplaybyPieChart.Index = 3
        Me.DisplaybyPieChart.Text = "Display as Pie Chart (labels 2nd column) "
        '
        'Summation
        '
        Me.Summation.Index = 4
        Me.Summation.Text = "Summation"
        '
        'Mean2
        '
        Me.Mean2.Index = 5
        Me.Mean2.Text = "Mean"
        '
        'Variance2
        '
        Me.Variance2.Index = 6
        Me.Variance2.Text = "Variance"
        '
        'StandarddDev
        '
        Me.StandarddDev.Index = 7
        Me.StandarddDev.Text = "Standard Deviation"
        '
        'Rootmeansquare
        '
        Me.Rootmeansquare.Index = 8
        Me.Rootmeansquare.Text = "Root Mean Square"
        '
        'Median2
        '
        Me.Median2.Index = 9
        Me.Median2.Text = "Median"
        '
        'Mode2
        '
        Me.Mode2.Index = 10
        Me.Mode2.Text = "Mode"
        '
        'UserDefFunc
        '
        Me.UserDefFunc.Index = 11
        Me.UserDefFunc.Text = "User Defined Function    f (x)"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 12
        Me.MenuItem14.Text = "--- Two columns of data  ---"
        '
        'DisplayData
        '
        Me.DisplayData.Index = 13
        Me.DisplayData.Text = "Display by X,Y Data Plot"
        '
        'LinRegression
        '
        Me.LinRegression.Index = 14
        Me.LinRegression.Text = "Linear Regression"
        '
        'UDF2col
        '
        Me.UDF2col.Index = 15
        Me.UDF2col.Text = "User Defined Function    f(x,y)"
        '
        'GroupDataStats7
        '
        Me.GroupDataStats7.Index = 16
        Me.GroupDataStats7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.GRMean, Me.GRVariance, Me.GRStdDev, Me.GRrms, Me.GRMedian, Me.GRMode})
        Me.GroupDataStats7.Text = "Grouped Data statistics"
        '
        'GRMean
        '
        Me.GRMean.Index = 0
        Me.GRMean.Text = "Mean"
        '
        'GRVariance
        '
        Me.GRVariance.Index = 1
        Me.GRVariance.Text = "Variance"
        '
        'GRStdDev
        '
        Me.GRStdDev.Index = 2
        Me.GRStdDev.Text = "Standard Deviation"
        '
        'GRrms
        '
        Me.GRrms.Index = 3
        Me.GRrms.Text = "Root Mean Square"
        '
        'GRMedian
        '
        Me.GRMedian.Index = 4
        Me.GRMedian.Text = "Median"
        '
        'GRMode
        '
        Me.GRMode.Index = 5
        Me.GRMode.Text = "Mode"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 17
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Line, Me.Quadratic, Me.Cubic, Me.Quartic, Me.Quintic, Me.hexic, Me.Logarithmic, Me.Log10, Me.Exponentiation, Me.Power, Me.Gaussian, Me.lorentzian1, Me.lorentzian2, Me.lorentzian3, Me.coseqn, Me.sineqn})
        Me.MenuItem16.Text = "A Curve Fit to a ..."
        '
        'Line
        '
        Me.Line.Index = 0
        Me.Line.Text = "Linear eqn (A*x+B)"
        '
        'Quadratic
        '
        Me.Quadratic.Index = 1
        Me.Quadratic.Text = "Quadratic eqn  (A*(x^2)+(B*x)+c)"
        '
        'Cubic
        '
        Me.Cubic.Index = 2
        Me.Cubic.Text = "Cubic eqn"
        '
        'Quartic
        '
        Me.Quartic.Index = 3
        Me.Quartic.Text = "Quartic eqn"
        '
        'Quintic
        '
        Me.Quintic.Index = 4
        Me.Quintic.Text = "Quintic eqn"
        '
        'hexic
        '
        Me.hexic.Index = 5
        Me.hexic.Text = "Hexic eqn"
        '
        'Logarithmic
        '
        Me.Logarithmic.Index = 6
        Me.Logarithmic.Text = "Ln eqn  (A*lnx+B)"
        '
        'Log10
        '
        Me.Log10.Index = 7
        Me.Log10.Text = "Log eqn  (A*logx+B)"
        '
        'Exponentiation
        '
        Me.Exponentiation.Index = 8
        Me.Exponentiation.Text = "Exponential eqn  (A*(x^B))"
        '
        'Power
        '
        Me.Power.Index = 9
        Me.Power.Text = "Power eqn A*(x^B)"
        '
        'Gaussian
        '
        Me.Gaussian.Index = 10
        Me.Gaussian.Text = "Gaussian   A*e ^(-(((x-B)^2)/C))"
        '
        'lorentzian1
        '
        Me.lorentzian1.Index = 11
        Me.lorentzian1.Text = "1 lorentzian  A/(((x-B)^2)+C)"
        '
        'lorentzian2
        '
        Me.lorentzian2.Index = 12
        Me.lorentzian2.Text = "2 lorentzians  ABC _ DFG"
        '
        'lorentzian3
        '
        Me.lorentzian3.Index = 13
        Me.lorentzian3.Text = "3 lorentzians  ABC _ DFG _ HIJ"
        '
        'coseqn
        '
        Me.coseqn.Enabled = False
        Me.coseqn.Index = 14
        Me.coseqn.Text = "COS eqn  (A*cos((B*x)+C)+D)"
        Me.coseqn.Visible = False
        '
        'sineqn
        '
        Me.sineqn.Enabled = False
        Me.sineqn.Index = 15
        Me.sineqn.Text = "SIN eqn  (A*sin((B*x)+C)+D)"
        Me.sineqn.Visible = False
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 18
        Me.MenuItem15.Text = "--- Three columns of data ---"
        '
        'MulRegression
        '
        Me.MulRegression.Index = 19
        Me.MulRegression.Text = "Multiple Regression"
        '
        'LoadLastImage
        '
        Me.LoadLastImage.Enabled = False
        Me.LoadLastImage.Index = 10
        Me.LoadLastImage.Text = "Load Last Image Saved"
        Me.LoadLastImage.Visible = False
        '
        'CallArchive
        '
        Me.CallArchive.Index = 11
        Me.CallArchive.Text = "Call Archive"
        '
        'ToEntryBlock
        '
        Me.ToEntryBlock.Index = 12
        Me.ToEntryBlock.Text = "Enter Text to Display or Graphics Title"
        '
        'TimeStampPostLabel
        '
        Me.TimeStampPostLabel.Index = 13
        Me.TimeStampPostLabel.Text = "Time Stamp for ""Post Label"""
        '
        'Exit2
        '
        Me.Exit2.Index = 14
        Me.Exit2.Text = "Exit and Save Memory"
        '
        'Equations
        '
        Me.Equations.Index = 1
        Me.Equations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem20, Me.MenuItem19, Me.MenuItem18, Me.MenuItem5, Me.MenuItem4, Me.Graphic, Me.MenuItem17, Me.MenuItem2, Me.MenuItem8, Me.MenuItem3, Me.MenuItem1, Me.MenuItem22, Me.SelectRadians})
        Me.Equations.Text = "Equations"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 0
        Me.MenuItem20.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SIN, Me.COS, Me.TAN, Me.SINone, Me.COSone, Me.TANone, Me.SINH, Me.COSH, Me.TANH, Me.SINHone, Me.COSHone, Me.TANHone, Me.SEC, Me.CSC, Me.COT})
        Me.MenuItem20.Text = "Trigonometric Functions"
        '
        'SIN
        '
        Me.SIN.Index = 0
        Me.SIN.Text = "sin"
        '
        'COS
        '
        Me.COS.Index = 1
        Me.COS.Text = "cos"
        '
        'TAN
        '
        Me.TAN.Index = 2
        Me.TAN.Text = "tan"
        '
        'SINone
        '
        Me.SINone.Index = 3
        Me.SINone.Text = "sin-1"
        '
        'COSone
        '
        Me.COSone.Index = 4
        Me.COSone.Text = "cos-1"
        '
        'TANone
        '
        Me.TANone.Index = 5
        Me.TANone.Text = "tan-1"
        '
        'SINH
        '
        Me.SINH.Index = 6
        Me.SINH.Text = "sinh"
        '
        'COSH
        '
        Me.COSH.Index = 7
        Me.COSH.Text = "cosh"
        '
        'TANH
        '
        Me.TANH.Index = 8
        Me.TANH.Text = "tanh"
        '
        'SINHone
        '
        Me.SINHone.Index = 9
        Me.SINHone.Text = "sinh-1"
        '
        'COSHone
        '
        Me.COSHone.Index = 10
        Me.COSHone.Text = "cosh-1"
        '
        'TANHone
        '
        Me.TANHone.Index = 11
        Me.TANHone.Text = "tanh-1"
        '
        'SEC
        '
        Me.SEC.Index = 12
        Me.SEC.Text = "sec"
        '
        'CSC
        '
        Me.CSC.Index = 13
        Me.CSC.Text = "csc"
        '
        'COT
        '
        Me.COT.Index = 14
        Me.COT.Text = "cot"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 1
        Me.MenuItem19.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Log, Me.Ln, Me.TentoX, Me.etox, Me.Factorial, Me.degFtoC, Me.degCtoF, Me.degCtoK, Me.KtodegC, Me.FTtoMTRS, Me.MTRStoFT, Me.LTRStoQRTS, Me.QRTStoLTRS, Me.KGtoLBS, Me.LBStoKG, Me.DEGtoRAD, Me.RADtoDEG, Me.CALtoJLE, Me.JLEtoCAL, Me.ATMtoPAS, Me.PAStoATM, Me.DECtoMinSec})
        Me.MenuItem19.Text = "Conversions"
        '
        'Log
        '
        Me.Log.Index = 0
        Me.Log.Text = "to Base 10 log"
        '
        'Ln
        '
        Me.Ln.Index = 1
        Me.Ln.Text = "to Natural log (ln)"
        '
        'TentoX
        '
        Me.TentoX.Index = 2
        Me.TentoX.Text = "10^"
        '
        'etox
        '
        Me.etox.Index = 3
        Me.etox.Text = "e^"
        '
        'Factorial
        '
        Me.Factorial.Index = 4
        Me.Factorial.Text = "factorial (n!)"
        '
        'degFtoC
        '
        Me.degFtoC.Index = 5
        Me.degFtoC.Text = "°F to °C"
        '
        'degCtoF
        '
        Me.degCtoF.Index = 6
        Me.degCtoF.Text = "°C to °F"
        '
        'degCtoK
        '
        Me.degCtoK.Index = 7
        Me.degCtoK.Text = "°C to K"
        '
        'KtodegC
        '
        Me.KtodegC.Index = 8
        Me.KtodegC.Text = " K to °C"
        '
        'FTtoMTRS
        '
        Me.FTtoMTRS.Index = 9
        Me.FTtoMTRS.Text = "Feet to Meters"
        '
        'MTRStoFT
        '
        Me.MTRStoFT.Index = 10
        Me.MTRStoFT.Text = "Meters to Feet"
        '
        'LTRStoQRTS
        '
        Me.LTRStoQRTS.Index = 11
        Me.LTRStoQRTS.Text = "Liters to Quarts"
        '
        'QRTStoLTRS
        '
        Me.QRTStoLTRS.Index = 12
        Me.QRTStoLTRS.Text = "Quarts to Liters"
        '
        'KGtoLBS
        '
        Me.KGtoLBS.Index = 13
        Me.KGtoLBS.Text = "Kilograms to Pounds"
        '
        'LBStoKG
        '
        Me.LBStoKG.Index = 14
        Me.LBStoKG.Text = "Pounds to Kilograms"
        '
        'DEGtoRAD
        '
        Me.DEGtoRAD.Index = 15
        Me.DEGtoRAD.Text = "degrees (°) to radians"
        '
        'RADtoDEG
        '
        Me.RADtoDEG.Index = 16
        Me.RADtoDEG.Text = "radians to degrees (°)"
        '
        'CALtoJLE
        '
        Me.CALtoJLE.Index = 17
        Me.CALtoJLE.Text = "Calories to Joules"
        '
        'JLEtoCAL
        '
        Me.JLEtoCAL.Index = 18
        Me.JLEtoCAL.Text = "Joules to Calories"
        '
        'ATMtoPAS
        '
        Me.ATMtoPAS.Index = 19
        Me.ATMtoPAS.Text = "Atmospheres to Pascals"
        '
        'PAStoATM
        '
        Me.PAStoATM.Index = 20
        Me.PAStoATM.Text = "Pascals to Atmospheres"
        '
        'DECtoMinSec
        '
        Me.DECtoMinSec.Index = 21
        Me.DECtoMinSec.Text = "Decimal °'s. to min, sec"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 2
        Me.MenuItem18.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.EarthGrav, Me.AMU, Me.Avogadro, Me.Boltzman, Me.Electron, Me.Coulomb, Me.Permit, Me.MassElec, Me.Faraday, Me.GasConst1, Me.GasConst2, Me.GravConst, Me.mu0, Me.natloge, Me.Neutron, Me.pipipi, Me.Planck, Me.Proton, Me.Light, Me.RandomLetters, Me.Randnum, Me.Rydberg})
        Me.MenuItem18.Text = "Constants"
        '
        'EarthGrav
        '
        Me.EarthGrav.Index = 0
        Me.EarthGrav.Text = "Acceleration by Gravity (m/sec2)"
        '
        'AMU
        '
        Me.AMU.Index = 1
        Me.AMU.Text = "Atomic Mass Unit (kg)"
        '
        'Avogadro
        '
        Me.Avogadro.Index = 2
        Me.Avogadro.Text = "Avogadro's Number"
        '
        'Boltzman
        '
        Me.Boltzman.Index = 3
        Me.Boltzman.Text = "Boltzman's Constant (J/K)"
        '
        'Electron
        '
        Me.Electron.Index = 4
        Me.Electron.Text = "Charge on Electron (C)"
        '
        'Coulomb
        '
        Me.Coulomb.Index = 5
        Me.Coulomb.Text = "Coulomb Constant (N m2/C2)"
        '
        'Permit
        '
        Me.Permit.Index = 6
        Me.Permit.Text = "Electric Constant (F/m)"
        '
        'MassElec
        '
        Me.MassElec.Index = 7
        Me.MassElec.Text = "Electron Mass (kg)"
        '
        'Faraday
        '
        Me.Faraday.Index = 8
        Me.Faraday.Text = "Faraday Constant (C/mol)"
        '
        'GasConst1
        '
        Me.GasConst1.Index = 9
        Me.GasConst1.Text = "Gas Constant (J/mol K)"
        '
        'GasConst2
        '
        Me.GasConst2.Index = 10
        Me.GasConst2.Text = "Gas Constant (l atm/mol K)"
        '
        'GravConst
        '
        Me.GravConst.Index = 11
        Me.GravConst.Text = "Gravitational Constant (N m2/kg2)"
        '
        'mu0
        '
        Me.mu0.Index = 12
        Me.mu0.Text = "Magnetic Constant  (N/A2)"
        '
        'natloge
        '
        Me.natloge.Index = 13
        Me.natloge.Text = "Natural Log e"
        '
        'Neutron
        '
        Me.Neutron.Index = 14
        Me.Neutron.Text = "Neutron Mass (kg)"
        '
        'pipipi
        '
        Me.pipipi.Index = 15
        Me.pipipi.Text = "pi"
        '
        'Planck
        '
        Me.Planck.Index = 16
        Me.Planck.Text = "Planck's Constant (J sec)"
        '
        'Proton
        '
        Me.Proton.Index = 17
        Me.Proton.Text = "Proton Mass (kg)"
        '
        'Light
        '
        Me.Light.Index = 18
        Me.Light.Text = "Speed of Light (m/sec)"
        '
        'RandomLetters
        '
        Me.RandomLetters.Index = 19
        Me.RandomLetters.Text = "Random Letters"
        '
        'Randnum
        '
        Me.Randnum.Index = 20
        Me.Randnum.Text = "Random Number"
        '
        'Rydberg
        '
        Me.Rydberg.Index = 21
        Me.Rydberg.Text = "Rydberg Constant (m-1)"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Quadratic2, Me.Cubic2, Me.Line2, Me.Plane2, Me.Bessel2, Me.PrimeNumber, Me.givenYsolveforX})
        Me.MenuItem5.Text = "Mathematics"
        '
        'Quadratic2
        '
        Me.Quadratic2.Index = 0
        Me.Quadratic2.Text = "Quadratic Equation"
        '
        'Cubic2
        '
        Me.Cubic2.Index = 1
        Me.Cubic2.Text = "Cubic Equation"
        '
        'Line2
        '
        Me.Line2.Index = 2
        Me.Line2.Text = "Line"
        '
        'Plane2
        '
        Me.Plane2.Index = 3
        Me.Plane2.Text = "Plane"
        '
        'Bessel2
        '
        Me.Bessel2.Index = 4
        Me.Bessel2.Text = "Bessel Function"
        '
        'PrimeNumber
        '
        Me.PrimeNumber.Index = 5
        Me.PrimeNumber.Text = "Prime Factorization of Integers"
        '
        'givenYsolveforX
        '
        Me.givenYsolveforX.Index = 6
        Me.givenYsolveforX.Text = "Given Y:  solve for X in function"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MolecularWt, Me.MenuItem9})
        Me.MenuItem4.Text = "Science"
        '
        'MolecularWt
        '
        Me.MolecularWt.Index = 0
        Me.MolecularWt.Text = "Molecular Weight of molecule"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11})
        Me.MenuItem9.Text = "Ideal Gas Law"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.LAtmKelvin, Me.LAtmCelsius})
        Me.MenuItem11.Text = "R=0.082058 l atm/mol K"
        '
        'LAtmKelvin
        '
        Me.LAtmKelvin.Index = 0
        Me.LAtmKelvin.Text = "Kelvins"
        '
        'LAtmCelsius
        '
        Me.LAtmCelsius.Index = 1
        Me.LAtmCelsius.Text = "° Celsius"
        '
        'Graphic
        '
        Me.Graphic.Index = 5
        Me.Graphic.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SimpleXY, Me.NextXY, Me.AssignXfactor, Me.AssignLowerX, Me.AssignUpperX, Me.ClearShadingLimits, Me.LINEfDATA, Me.PieChart, Me.BarGraph, Me.CallWindow})
        Me.Graphic.Text = "Graphics (function of X)"
        '
        'SimpleXY
        '
        Me.SimpleXY.Index = 0
        Me.SimpleXY.Text = "Display First Function of X"
        '
        'NextXY
        '
        Me.NextXY.Enabled = False
        Me.NextXY.Index = 1
        Me.NextXY.Text = "Display Next Functions of X"
        '
        'AssignXfactor
        '
        Me.AssignXfactor.Index = 2
        Me.AssignXfactor.Text = "Assign 'X factor' for  Display of function"
        '
        'AssignLowerX
        '
        Me.AssignLowerX.Index = 3
        Me.AssignLowerX.Text = "Assign lower limit for shading under curve"
        '
        'AssignUpperX
        '
        Me.AssignUpperX.Index = 4
        Me.AssignUpperX.Text = "Assign upper limit for shading under curve"
        '
        'ClearShadingLimits
        '
        Me.ClearShadingLimits.Index = 5
        Me.ClearShadingLimits.Text = "Clear limits for shading under curve"
        '
        'LINEfDATA
        '
        Me.LINEfDATA.Enabled = False
        Me.LINEfDATA.Index = 6
        Me.LINEfDATA.Text = "LINEfromDATA"
        Me.LINEfDATA.Visible = False
        '
        'PieChart
        '
        Me.PieChart.Enabled = False
        Me.PieChart.Index = 7
        Me.PieChart.Text = "Pie Chart"
        Me.PieChart.Visible = False
        '
        'BarGraph
        '
        Me.BarGraph.Enabled = False
        Me.BarGraph.Index = 8
        Me.BarGraph.Text = "Bargraph"
        Me.BarGraph.Visible = False
        '
        'CallWindow
        '
        Me.CallWindow.Enabled = False
        Me.CallWindow.Index = 9
        Me.CallWindow.Text = "Window"
        Me.CallWindow.Visible = False
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 6
        Me.MenuItem17.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CashFlow, Me.BondPrice, Me.depreciation, Me.DaysBetweenDates, Me.DateFromDays, Me.DayOfWeek, Me.JulianDates})
        Me.MenuItem17.Text = "Business"
        '
        'CashFlow
        '
        Me.CashFlow.Index = 0
        Me.CashFlow.Text = "Net Present Value and IRR"
        '
        'BondPrice
        '
        Me.BondPrice.Index = 1
        Me.BondPrice.Text = "Bond Price"
        '
        'depreciation
        '
        Me.depreciation.Index = 2
        Me.depreciation.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SLdepreciation, Me.SumYearsDeprec, Me.decliningbalance, Me.DecBalvSL})
        Me.depreciation.Text = "Depreciation"
        '
        'SLdepreciation
        '
        Me.SLdepreciation.Index = 0
        Me.SLdepreciation.Text = "Straight Line (SL)"
        '
        'SumYearsDeprec
        '
        Me.SumYearsDeprec.Index = 1
        Me.SumYearsDeprec.Text = "Sum of Years' Digits"
        '
        'decliningbalance
        '
        Me.decliningbalance.Index = 2
        Me.decliningbalance.Text = "Declining Balance (DB)"
        '
        'DecBalvSL
        '
        Me.DecBalvSL.Index = 3
        Me.DecBalvSL.Text = "DB vs. SL"
        '
        'DaysBetweenDates
        '
        Me.DaysBetweenDates.Index = 3
        Me.DaysBetweenDates.Text = "# of Days Between Dates"
        '
        'DateFromDays
        '
        Me.DateFromDays.Index = 4
        Me.DateFromDays.Text = "Date from # of Days"
        '
        'DayOfWeek
        '
        Me.DayOfWeek.Index = 5
        Me.DayOfWeek.Text = "Day of Week from Date"
        '
        'JulianDates
        '
        Me.JulianDates.Index = 6
        Me.JulianDates.Text = "Days this Year"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 7
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.NormalCurve, Me.parabola, Me.UserCurve})
        Me.MenuItem2.Text = "Group Stats and Integration"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Meangroup2, Me.VarianceGroup2, Me.StdDevGroup2, Me.RMSgroup2, Me.mediangroup2, Me.modegroup2})
        Me.MenuItem10.Text = "GROUPED DATA"
        '
        'Meangroup2
        '
        Me.Meangroup2.Index = 0
        Me.Meangroup2.Text = "Mean"
        '
        'VarianceGroup2
        '
        Me.VarianceGroup2.Index = 1
        Me.VarianceGroup2.Text = "Variance"
        '
        'StdDevGroup2
        '
        Me.StdDevGroup2.Index = 2
        Me.StdDevGroup2.Text = "Standard Deviation"
        '
        'RMSgroup2
        '
        Me.RMSgroup2.Index = 3
        Me.RMSgroup2.Text = "Root Mean Square"
        '
        'mediangroup2
        '
        Me.mediangroup2.Index = 4
        Me.mediangroup2.Text = "Median"
        '
        'modegroup2
        '
        Me.modegroup2.Index = 5
        Me.modegroup2.Text = "Mode"
        '
        'NormalCurve
        '
        Me.NormalCurve.Index = 1
        Me.NormalCurve.Text = "Area under Normal Curve"
        '
        'parabola
        '
        Me.parabola.Index = 2
        Me.parabola.Text = "Area under Parabola"
        '
        'UserCurve
        '
        Me.UserCurve.Index = 3
        Me.UserCurve.Text = "Area under User Curve"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 8
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FutureValue, Me.PresentValue2, Me.InterestSingleValue2, Me.PeriodSingleValue2})
        Me.MenuItem8.Text = "Compound Interest (single value)"
        '
        'FutureValue
        '
        Me.FutureValue.Index = 0
        Me.FutureValue.Text = "Future Value"
        '
        'PresentValue2
        '
        Me.PresentValue2.Index = 1
        Me.PresentValue2.Text = "Present Value"
        '
        'InterestSingleValue2
        '
        Me.InterestSingleValue2.Index = 2
        Me.InterestSingleValue2.Text = "Interest Rate"
        '
        'PeriodSingleValue2
        '
        Me.PeriodSingleValue2.Index = 3
        Me.PeriodSingleValue2.Text = "Time periods"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 9
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MortgagePayment2, Me.MaxLoan, Me.MaxInterest, Me.MaxPeriods, Me.Amortize2})
        Me.MenuItem3.Text = "Loans"
        '
        'MortgagePayment2
        '
        Me.MortgagePayment2.Index = 0
        Me.MortgagePayment2.Text = "Payment given loan/interest/years"
        '
        'MaxLoan
        '
        Me.MaxLoan.Index = 1
        Me.MaxLoan.Text = "Loan given payment/interest/years"
        '
        'MaxInterest
        '
        Me.MaxInterest.Index = 2
        Me.MaxInterest.Text = "Interest given payment/loan/years"
        '
        'MaxPeriods
        '
        Me.MaxPeriods.Index = 3
        Me.MaxPeriods.Text = "Years given payment/loan/interest"
        '
        'Amortize2
        '
        Me.Amortize2.Index = 4
        Me.Amortize2.Text = "Amortization Schedule"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 10
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem1.Text = "Annuities (Ordinary or arrears)"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AnnuityFuture2, Me.ReqPayment2, Me.Intfutvalann2, Me.FVperiods2})
        Me.MenuItem6.Text = "FUTURE"
        '
        'AnnuityFuture2
        '
        Me.AnnuityFuture2.Index = 0
        Me.AnnuityFuture2.Text = "Future Value"
        '
        'ReqPayment2
        '
        Me.ReqPayment2.Index = 1
        Me.ReqPayment2.Text = "Required Deposit"
        '
        'Intfutvalann2
        '
        Me.Intfutvalann2.Index = 2
        Me.Intfutvalann2.Text = "Interest Rate"
        '
        'FVperiods2
        '
        Me.FVperiods2.Index = 3
        Me.FVperiods2.Text = "Periods"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Apresvalue2, Me.MaxWithdrawal2, Me.interestannuities2, Me.PVperiods2})
        Me.MenuItem7.Text = "PRESENT"
        '
        'Apresvalue2
        '
        Me.Apresvalue2.Index = 0
        Me.Apresvalue2.Text = "Present Value"
        '
        'MaxWithdrawal2
        '
        Me.MaxWithdrawal2.Index = 1
        Me.MaxWithdrawal2.Text = "Max. Withdrawal"
        '
        'interestannuities2
        '
        Me.interestannuities2.Index = 2
        Me.interestannuities2.Text = "Interest Rate"
        '
        'PVperiods2
        '
        Me.PVperiods2.Index = 3
        Me.PVperiods2.Text = "Periods"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 11
        Me.MenuItem22.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.BrazilianDollar, Me.BritishPound, Me.ChineseYuan, Me.USAdollar, Me.EuropeanEuro, Me.IndianRupees, Me.Japan, Me.nonCurrency})
        Me.MenuItem22.Text = "Select Currency"
        '
        'BrazilianDollar
        '
        Me.BrazilianDollar.Index = 0
        Me.BrazilianDollar.Text = "Brazilian Real"
        '
        'BritishPound
        '
        Me.BritishPound.Index = 1
        Me.BritishPound.Text = "British Pound"
        '
        'ChineseYuan
        '
        Me.ChineseYuan.Index = 2
        Me.ChineseYuan.Text = "Chinese Yuan"
        '
        'USAdollar
        '
        Me.USAdollar.Index = 3
        Me.USAdollar.Text = "Dollar"
        '
        'EuropeanEuro
        '
        Me.EuropeanEuro.Index = 4
        Me.EuropeanEuro.Text = "European Euro"
        '
        'IndianRupees
        '
        Me.IndianRupees.Index = 5
        Me.IndianRupees.Text = "Indian Rupee"
        '
        'Japan
        '
        Me.Japan.Index = 6
        Me.Japan.Text = "Japanese Yuan"
        '
        'nonCurrency
        '
        Me.nonCurrency.Index = 7
        Me.nonCurrency.Text = "none"
        '
        'SelectRadians
        '
        Me.SelectRadians.Index = 12
        Me.SelectRadians.Text = "Select Radians "
        Me.SelectRadians.Visible = False
        '
        'helphelp
        '
        Me.helphelp.Index = 2
        Me.helphelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.help, Me.Register, Me.About, Me.MakeRegistration, Me.LimitFunction, Me.FindRegNum})
        Me.helphelp.Text = "Help"
        '
        'help
        '
        Me.help.Index = 0
        Me.help.Text = "Help file"
        '
        'Register
        '
        Me.Register.Index = 1
        Me.Register.Text = "Registration"
        '
        'About
        '
        Me.About.Index = 2
        Me.About.Text = "About"
        '
        'MakeRegistration
        '
        Me.MakeRegistration.Index = 3
        Me.MakeRegistration.Text = "Make Registration"
        Me.MakeRegistration.Visible = False
        '
        'LimitFunction
        '
        Me.LimitFunction.Index = 4
        Me.LimitFunction.Text = "Limit Function"
        Me.LimitFunction.Visible = False
        '
        'FindRegNum
        '
        Me.FindRegNum.Enabled = False
        Me.FindRegNum.Index = 5
        Me.FindRegNum.Text = "Find Registration Code"
        Me.FindRegNum.Visible = False
        '
        'Advert
        '
        Me.Advert.Index = 3
        Me.Advert.Text = "Ad"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.Text = ""
        '
        'ebox
        '
        Me.ebox.Location = New System.Drawing.Point(368, 8)
        Me.ebox.Name = "ebox"
        Me.ebox.Size = New System.Drawing.Size(32, 20)
        Me.ebox.TabIndex = 63
        Me.ebox.Text = ""
        Me.ebox.Visible = False
        '
        'DoubleClear
        '
        Me.DoubleClear.Location = New System.Drawing.Point(259, 72)
        Me.DoubleClear.Name = "DoubleClear"
        Me.DoubleClear.Size = New System.Drawing.Size(10, 10)
        Me.DoubleClear.TabIndex = 71
        '
        'Calculator
        '
        Me.AcceptButton = Me.equal
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.clear
        Me.ClientSize = New System.Drawing.Size(409, 520)
        Me.Controls.Add(Me.GRbox)
        Me.Controls.Add(Me.BttnP)
        Me.Controls.Add(Me.Bttni)
        Me.Controls.Add(Me.DoubleClear)
        Me.Controls.Add(Me.FunctionSender)
        Me.Controls.Add(Me.pickmem)
        Me.Controls.Add(Me.BASEset)
        Me.Controls.Add(Me.ENTER)
        Me.Controls.Add(Me.chkcurdown)
        Me.Controls.Add(Me.ebox)
        Me.Controls.Add(Me.Decimalplaces)
        Me.Controls.Add(Me.Display)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.multipleregression)
        Me.Controls.Add(Me.trigback)
        Me.Controls.Add(Me.conversionreverse)
        Me.Controls.Add(Me.cnstntreverse)
        Me.Controls.Add(Me.ConversionAdv)
        Me.Controls.Add(Me.Conversion_Renamed)
        Me.Controls.Add(Me.memdown)
        Me.Controls.Add(Me.regression)
        Me.Controls.Add(Me.mean)
        Me.Controls.Add(Me.selectMem)
        Me.Controls.Add(Me.Interest)
        Me.Controls.Add(Me.konstant)
        Me.Controls.Add(Me.ythpower)
        Me.Controls.Add(Me.cnstadv)
        Me.Controls.Add(Me.trigonometry)
        Me.Controls.Add(Me.trigfunction)
        Me.Controls.Add(Me.percent)
        Me.Controls.Add(Me.constants_Renamed)
        Me.Controls.Add(Me.CP)
        Me.Controls.Add(Me.OP)
        Me.Controls.Add(Me.labelcmd)
        Me.Controls.Add(Me.chkcurrency)
        Me.Controls.Add(Me.X2function)
        Me.Controls.Add(Me.squareroot)
        Me.Controls.Add(Me.inverse)
        Me.Controls.Add(Me.Exit_Renamed)
        Me.Controls.Add(Me.backspace)
        Me.Controls.Add(Me.Scrolltape)
        Me.Controls.Add(Me.Savetape)
        Me.Controls.Add(Me.exponent)
        Me.Controls.Add(Me.Mem)
        Me.Controls.Add(Me.papertape)
        Me.Controls.Add(Me.setmemory)
        Me.Controls.Add(Me.readmemory)
        Me.Controls.Add(Me.submemory)
        Me.Controls.Add(Me.addmemory)
        Me.Controls.Add(Me.negexp)
        Me.Controls.Add(Me.ClearList)
        Me.Controls.Add(Me.plusminus)
        Me.Controls.Add(Me.bttn0)
        Me.Controls.Add(Me.decimal_Renamed)
        Me.Controls.Add(Me.equal)
        Me.Controls.Add(Me.bttn1)
        Me.Controls.Add(Me.bttn2)
        Me.Controls.Add(Me.bttn3)
        Me.Controls.Add(Me.plus)
        Me.Controls.Add(Me.bttn4)
        Me.Controls.Add(Me.bttn5)
        Me.Controls.Add(Me.bttn6)
        Me.Controls.Add(Me.minus)
        Me.Controls.Add(Me.times)
        Me.Controls.Add(Me.bttn9)
        Me.Controls.Add(Me.bttn8)
        Me.Controls.Add(Me.bttn7)
        Me.Controls.Add(Me.divide)
        Me.Controls.Add(Me.clear)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblMemory)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(175, 100)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(417, 575)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(417, 410)
        Me.Name = "Calculator"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PAPERTAPE CALCULATOR 3.0"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
