Option Strict Off
Option Explicit On
Partial Class registerblock
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents Register As System.Windows.Forms.Button
    ' Shadows: the name would otherwise clash with Form.CancelButton.
    Friend Shadows WithEvents Cancelbutton As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.Register = New System.Windows.Forms.Button()
        Me.Cancelbutton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 23)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Name"
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(16, 40)
        Me.NameBox.Name = "NameBox"
        Me.NameBox.Size = New System.Drawing.Size(344, 20)
        Me.NameBox.TabIndex = 0
        Me.NameBox.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Registration code (25 characters)"
        '
        'CodeBox
        '
        Me.CodeBox.Location = New System.Drawing.Point(16, 96)
        Me.CodeBox.MaxLength = 25
        Me.CodeBox.Name = "CodeBox"
        Me.CodeBox.Size = New System.Drawing.Size(344, 20)
        Me.CodeBox.TabIndex = 1
        Me.CodeBox.Text = ""
        '
        'Register
        '
        Me.Register.Location = New System.Drawing.Point(80, 136)
        Me.Register.Name = "Register"
        Me.Register.Size = New System.Drawing.Size(96, 23)
        Me.Register.TabIndex = 2
        Me.Register.Text = "Register"
        '
        'Cancelbutton
        '
        Me.Cancelbutton.Location = New System.Drawing.Point(200, 136)
        Me.Cancelbutton.Name = "Cancelbutton"
        Me.Cancelbutton.Size = New System.Drawing.Size(96, 23)
        Me.Cancelbutton.TabIndex = 3
        Me.Cancelbutton.Text = "Cancel"
        '
        'registerblock
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 176)
        Me.Controls.Add(Me.Cancelbutton)
        Me.Controls.Add(Me.Register)
        Me.Controls.Add(Me.CodeBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.Label1)
        Me.Name = "registerblock"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
