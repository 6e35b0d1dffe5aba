Public Class Graphics
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim P As Object
        ' Qualified because this form's own name is Graphics.
        Dim G As Drawing.Graphics
        P = New Drawing.Pen(Color.Black, 5)
        ' Drawn outside any Paint handler, so the line disappears whenever the box repaints.
        G = Graph.CreateGraphics()
        G.DrawLine(P, 4, 5, 60, 70)
        P.Dispose() : G.Dispose()
    End Sub

End Class
