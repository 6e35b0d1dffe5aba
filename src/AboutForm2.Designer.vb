<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents lblDisclaimer As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents _Line1_0 As System.Windows.Forms.Label
    Friend WithEvents Title As System.Windows.Forms.Label
    Friend WithEvents gotowebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents Owner As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AboutForm2))
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.Title = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.lblDisclaimer = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me._Line1_0 = New System.Windows.Forms.Label
        Me.gotowebsite = New System.Windows.Forms.LinkLabel
        Me.Owner = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'picIcon
        '
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(16, 16)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(36, 36)
        Me.picIcon.TabIndex = 0
        Me.picIcon.TabStop = False
        '
        'Title
        '
        Me.Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title.Location = New System.Drawing.Point(70, 16)
        Me.Title.Name = "Title"
        Me.Title.Size = New System.Drawing.Size(259, 16)
        Me.Title.TabIndex = 1
        Me.Title.Text = "q"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(70, 35)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(298, 15)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "q"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 90)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(259, 88)
        Me.DescriptionLabel.TabIndex = 3
        Me.DescriptionLabel.Text = "q "
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.Location = New System.Drawing.Point(16, 204)
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.Size = New System.Drawing.Size(258, 55)
        Me.lblDisclaimer.TabIndex = 4
        Me.lblDisclaimer.Text = "q"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(312, 232)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(48, 23)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "OK"
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.Color.Black
        Me._Line1_0.Location = New System.Drawing.Point(8, 192)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(303, 2)
        Me._Line1_0.TabIndex = 6
        '
        'gotowebsite
        '
        Me.gotowebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gotowebsite.Location = New System.Drawing.Point(288, 120)
        Me.gotowebsite.Name = "gotowebsite"
        Me.gotowebsite.Size = New System.Drawing.Size(80, 23)
        Me.gotowebsite.TabIndex = 7
        Me.gotowebsite.TabStop = True
        Me.gotowebsite.Text = "Buy Code"
        '
        'Owner
        '
        Me.Owner.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Owner.Location = New System.Drawing.Point(25, 60)
        Me.Owner.Name = "Owner"
        Me.Owner.Size = New System.Drawing.Size(340, 20)
        Me.Owner.TabIndex = 8
        Me.Owner.Text = "q"
        '
        'AboutForm2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(380, 270)
        Me.Controls.Add(Me.Owner)
        Me.Controls.Add(Me.gotowebsite)
        Me.Controls.Add(Me._Line1_0)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblDisclaimer)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Title)
        Me.Controls.Add(Me.picIcon)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(388, 269)
        Me.Name = "AboutForm2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Papertape Calculator 3.0 by Alex Reed."
        Me.ResumeLayout(False)

    End Sub

End Class
