Partial Class Graphics
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Graph As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Graph = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(200, 336)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Return"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(40, 336)
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Draw"
        '
        'Graph
        '
        Me.Graph.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Graph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Graph.Location = New System.Drawing.Point(8, 8)
        Me.Graph.Name = "Graph"
        Me.Graph.Size = New System.Drawing.Size(472, 312)
        Me.Graph.TabIndex = 2
        Me.Graph.TabStop = False
        '
        'Graphics
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(492, 366)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Graphics"
        Me.Text = "Graphics"
        Me.ResumeLayout(False)

    End Sub
End Class
