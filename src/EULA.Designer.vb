Option Strict Off
Option Explicit On
Partial Class EULA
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

    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents EULAaccept As System.Windows.Forms.RadioButton
    Friend WithEvents EULAdecline As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.EULAaccept = New System.Windows.Forms.RadioButton()
        Me.EULAdecline = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(8, 8)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(456, 320)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'EULAaccept
        '
        Me.EULAaccept.Location = New System.Drawing.Point(16, 336)
        Me.EULAaccept.Name = "EULAaccept"
        Me.EULAaccept.Size = New System.Drawing.Size(232, 24)
        Me.EULAaccept.TabIndex = 1
        Me.EULAaccept.Text = "I accept the conditions."
        '
        'EULAdecline
        '
        Me.EULAdecline.Location = New System.Drawing.Point(16, 360)
        Me.EULAdecline.Name = "EULAdecline"
        Me.EULAdecline.Size = New System.Drawing.Size(232, 24)
        Me.EULAdecline.TabIndex = 2
        Me.EULAdecline.Text = "I do not accept the conditions."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(368, 348)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "OK"
        '
        'EULA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(472, 392)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.EULAdecline)
        Me.Controls.Add(Me.EULAaccept)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Name = "EULA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licence Agreement"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
