''' <summary>
''' Shows an archive list dialog that closes from its button, from a double-click on an entry, or
''' from the new-archive button; the last two first call FileClose, which closes every file opened
''' through the VB runtime's FileOpen.
''' </summary>
Public Class archiveview
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub listbox1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListBox1.DoubleClick

        FileClose()
        Me.Close()

    End Sub

    Private Sub NewArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewArchive.Click

        FileClose()

        ' Only this path sets the Tag, so it alone marks the close as a new-archive choice.
        ListBox1.Tag = "new file"
        Me.Close()

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
End Class
