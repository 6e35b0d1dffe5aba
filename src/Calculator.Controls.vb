' Declares the form's buttons, display text box, labels and menu items as public WithEvents
' fields, so any method of the class can bind to their events with a Handles clause.
Partial Public Class Calculator
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each field stays Nothing until assigned, and reassigning one moves its Handles bindings from
    ''' the old control to the new one.
    ''' </summary>
    Public WithEvents bttn8 As System.Windows.Forms.Button
    Public WithEvents bttn7 As System.Windows.Forms.Button
    Public WithEvents divide As System.Windows.Forms.Button
    Public WithEvents clear As System.Windows.Forms.Button
    Public WithEvents Display As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblMemory As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Loadload As System.Windows.Forms.MenuItem
    Public WithEvents loadtape As System.Windows.Forms.MenuItem
    Public WithEvents Exit2 As System.Windows.Forms.MenuItem
    Public WithEvents file As System.Windows.Forms.MenuItem
    Public WithEvents help As System.Windows.Forms.MenuItem
    Public WithEvents helphelp As System.Windows.Forms.MenuItem
    Public WithEvents Advert As System.Windows.Forms.MenuItem

End Class
