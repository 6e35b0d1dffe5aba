Partial Class Calculator
    Inherits System.Windows.Forms.Form

    Friend WithEvents sineqn As System.Windows.Forms.MenuItem
    Friend WithEvents coseqn As System.Windows.Forms.MenuItem
    Friend WithEvents DisplaybyPieChart As System.Windows.Forms.MenuItem
    Friend WithEvents PieChart As System.Windows.Forms.MenuItem
    Friend WithEvents LINEfDATA As System.Windows.Forms.MenuItem
    Friend WithEvents ClearShadingLimits As System.Windows.Forms.MenuItem
    Friend WithEvents AssignUpperX As System.Windows.Forms.MenuItem
    Friend WithEvents AssignLowerX As System.Windows.Forms.MenuItem
    Friend WithEvents NextXY As System.Windows.Forms.MenuItem
    Friend WithEvents DisplayBARGRAPH As System.Windows.Forms.MenuItem
    Friend WithEvents BarGraph As System.Windows.Forms.MenuItem
    Friend WithEvents AssignXfactor As System.Windows.Forms.MenuItem
    Friend WithEvents CallWindow As System.Windows.Forms.MenuItem
    Friend WithEvents DisplayData As System.Windows.Forms.MenuItem
    Friend WithEvents LoadLastImage As System.Windows.Forms.MenuItem
    Friend WithEvents SaveImage As System.Windows.Forms.MenuItem
    Friend WithEvents SaveImageAs As System.Windows.Forms.MenuItem
    Friend WithEvents Graphic As System.Windows.Forms.MenuItem
    Public WithEvents papertape As System.Windows.Forms.ListBox
    Friend WithEvents GRbox As System.Windows.Forms.PictureBox
    Friend WithEvents SelectRadians As System.Windows.Forms.MenuItem
    Friend WithEvents BttnP As System.Windows.Forms.Button
    Friend WithEvents Bttni As System.Windows.Forms.Button
    Friend WithEvents RandomLetters As System.Windows.Forms.MenuItem
    Friend WithEvents KtodegC As System.Windows.Forms.MenuItem
    Friend WithEvents degCtoK As System.Windows.Forms.MenuItem
    Friend WithEvents MolecularWt As System.Windows.Forms.MenuItem
    Friend WithEvents DoubleClear As System.Windows.Forms.Button
    Friend WithEvents Power As System.Windows.Forms.MenuItem
    Friend WithEvents TimeStampPostLabel As System.Windows.Forms.MenuItem
    Friend WithEvents givenYsolveforX As System.Windows.Forms.MenuItem
    Friend WithEvents IndianRupees As System.Windows.Forms.MenuItem
    Friend WithEvents BrazilianDollar As System.Windows.Forms.MenuItem
    Friend WithEvents nonCurrency As System.Windows.Forms.MenuItem
    Friend WithEvents LoadImagefromFile As System.Windows.Forms.MenuItem

End Class
