Option Strict Off
Option Explicit On
Public Class registerblock
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
#End Region
    ''' <summary>
    ''' The caller reads the typed code from Register.Tag; a non-empty Cancelbutton.Tag tells it
    ''' that the user cancelled.
    ''' </summary>
    Private Sub Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Register.Click
        Register.Tag = CodeBox.Text
        Me.Close()
    End Sub

    Private Sub Cancelbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelbutton.Click
        Cancelbutton.Tag = "cancel"
        Me.Close()
    End Sub
End Class
