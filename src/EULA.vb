Option Strict Off
Option Explicit On
Public Class EULA
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' An accepted agreement is remembered in PTacceptance.txt, whose first line Calculator_Load
    ''' reads at the next start.
    ''' </summary>
    Private Sub EULA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If EULAaccept.Checked Then
            FileOpen(1, "PTacceptance.txt", OpenMode.Output)
            PrintLine(1, "I accept the conditions.")
            FileClose(1)
        End If
    End Sub
End Class
