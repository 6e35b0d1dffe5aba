Option Strict Off
Option Explicit On
Public Class entryblock
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
#End Region
    ''' <summary>
    ''' Button2.Tag tells the caller the outcome: 0 takes the text as the entry, 2 prints it as a
    ''' graph title, and 1, left when the window is closed without a button, does nothing.
    ''' </summary>
    Private Sub entryblock_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Button2.Tag = 1
        TextBox1.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button2.Tag = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button2.Tag = 2
        Me.Close()
    End Sub
End Class
