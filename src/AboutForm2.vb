''' <summary>
''' Shows an about dialog that closes when OK is clicked; clicking its link label marks the link as
''' visited and opens a fixed web address through the shell.
''' </summary>
Public Class AboutForm2

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim aboutInstance As New Object


#End Region

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

    Private Sub AboutForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub gotowebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles gotowebsite.LinkClicked

        gotowebsite.LinkVisited = True
        ' Process.Start passes the URL to the shell, which opens it in the default browser; the
        ' visited flag is set first, so it stays set even if the launch throws.
        Process.Start("http://papertape.example")

    End Sub
End Class
