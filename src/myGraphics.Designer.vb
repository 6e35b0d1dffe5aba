Partial Class myGraphics
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents Draw As System.Windows.Forms.Button
    Friend WithEvents myWindow As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.button1 = New System.Windows.Forms.Button
        Me.Draw = New System.Windows.Forms.Button
        Me.myWindow = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'button1
        '
        Me.button1.Location = New System.Drawing.Point(280, 176)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(64, 23)
        Me.button1.TabIndex = 0
        Me.button1.Text = "Return"
        '
        'Draw
        '
        Me.Draw.Location = New System.Drawing.Point(48, 176)
        Me.Draw.Name = "Draw"
        Me.Draw.TabIndex = 1
        Me.Draw.Text = "Draw"
        '
        'myWindow
        '
        Me.myWindow.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.myWindow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.myWindow.Location = New System.Drawing.Point(8, 8)
        Me.myWindow.Name = "myWindow"
        Me.myWindow.Size = New System.Drawing.Size(392, 155)
        Me.myWindow.TabIndex = 2
        Me.myWindow.TabStop = False
        '
        'myGraphics
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(409, 214)
        Me.ControlBox = False
        Me.Controls.Add(Me.myWindow)
        Me.Controls.Add(Me.Draw)
        Me.Controls.Add(Me.button1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(417, 248)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(417, 248)
        Me.Name = "myGraphics"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My Graphics"
        Me.ResumeLayout(False)

    End Sub
End Class
