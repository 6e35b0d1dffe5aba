''' <summary>
''' Runs the real Calculator form in a fresh folder, as a first run: the EULA that start-up shows
''' is accepted through its own EULAaccept control and closed.
''' </summary>
Public Class Session
    Implements IDisposable

    Public Calc As PapertapeCalculator.Calculator
    Public ReadOnly Folder As String
    Private ReadOnly home As String = Environment.CurrentDirectory
    ''' <summary>How often start-up showed the EULA.</summary>
    Public EulaShown As Integer

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "ptc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        For Each f In New String() {"EULA.rtf", "Papertape Calculator Documentation.rtf"}
            If File.Exists(Path.Combine(home, f)) Then File.Copy(Path.Combine(home, f), Path.Combine(Folder, f))
        Next
        Start()
    End Sub

    ''' <summary>Starts the calculator (again) in this session's folder.</summary>
    Public Sub Start()
        Environment.CurrentDirectory = Folder
        Calc = New PapertapeCalculator.Calculator()
        OnDialog(Of PapertapeCalculator.EULA)(Sub(d)
                                                 EulaShown += 1
                                                 d.EULAaccept.Checked = True
                                                 d.Button1.PerformClick()
                                             End Sub)
        Calc.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog of type T once it is open; a dialog blocks the test's own
    ''' thread, so a timer in its message loop does the answering.
    ''' </summary>
    Public Sub OnDialog(Of T As Form)(ByVal answer As Action(Of T))
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  Dim d = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso f IsNot Calc)
                                  If d Is Nothing Then Exit Sub
                                  tick.Stop() : tick.Dispose()
                                  answer(d)
                              End Sub
        tick.Start()
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with the named file of this session's folder. Mono's dialog
    ''' falls back to the desktop folder when the folder it last showed is gone, and refuses to open
    ''' a file while that is missing too.
    ''' </summary>
    Public Sub OnFileDialog(ByVal name As String)
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  Dim d = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Text = "Open")
                                  If d Is Nothing Then Exit Sub
                                  tick.Stop() : tick.Dispose()
                                  d.Controls.OfType(Of ComboBox)().First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDown).Text = Path.Combine(Folder, name)
                                  d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                              End Sub
        tick.Start()
    End Sub

    Public Sub Press(ParamArray buttons() As Button)
        For Each b In buttons
            b.PerformClick()
        Next
    End Sub

    ''' <summary>Types a number on the keypad digit by digit; a minus sign goes on with +/-.</summary>
    Public Sub Key(ByVal number As String)
        For Each ch In number.TrimStart("-"c)
            Press(If(ch = "."c, Calc.decimal_Renamed, CType(CallByName(Calc, "bttn" & ch, CallType.Get), Button)))
        Next
        If number.StartsWith("-") Then Press(Calc.plusminus)
    End Sub

    ''' <summary>Types each number and presses ENTER after it.</summary>
    Public Sub Enter(ParamArray numbers() As String)
        For Each number In numbers
            Key(number) : Calc.ENTER.PerformClick()
        Next
    End Sub

    ''' <summary>Types text on the keyboard, as the form's key preview receives it.</summary>
    Public Sub Type(ByVal text As String)
        Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each ch In text
            ' Backspace is a key of its own before it is a character.
            If ch = vbBack Then GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Calc, {New KeyEventArgs(Keys.Back)})
            onKeyPress.Invoke(Calc, {New KeyPressEventArgs(ch)})
        Next
    End Sub

    ''' <summary>Double-clicks the last tape line that reads as given.</summary>
    Public Sub Recall(ByVal line As String)
        Calc.papertape.SelectedIndex = Array.LastIndexOf(Tape, line)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Calc.papertape, {EventArgs.Empty})
    End Sub

    ''' <summary>Scrolls the trigonometric key to the named function and presses it.</summary>
    Public Sub Trig(ByVal name As String)
        Do While Calc.trigfunction.Text <> name
            Press(Calc.trigonometry)
        Loop
        Press(Calc.trigfunction)
    End Sub

    Public ReadOnly Property Tape As String()
        Get
            Return Calc.papertape.Items.Cast(Of Object).Select(Function(o) CStr(o).Trim()).ToArray()
        End Get
    End Property

    Public Sub Close()
        FileSystem.FileClose()
        Calc.Close() : Calc.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        Environment.CurrentDirectory = home
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
