' A form with two buttons that both close it; cancel also empties TextBox1 and sets its Tag to
' "1", marking the cancel.
Option Strict Off
Option Explicit On
Public Class MakeCode
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
#End Region
    Private Sub cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel.Click
        ' Enter_Click never changes Tag, so only cancel sets it.
        TextBox1.Tag = "1"

        TextBox1.Text = ""
        TextBox1.Focus()

        Me.Close()
    End Sub

    Private Sub Enter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Enter.Click
        TextBox1.Focus()
        Me.Close()
    End Sub
End Class
