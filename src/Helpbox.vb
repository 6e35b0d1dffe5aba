' Provides a help window that closes from its exit button and opens a lecture web page from its
' link label. A shared default instance is made on the first read of DefInstance, or again after
' it is disposed, and the constructor stores itself as that instance while the initializing flag
' is set.
Option Strict Off
Option Explicit On
Friend Class Helpbox

	Private Shared m_vb6FormDefInstance As Helpbox
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As Helpbox
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag tells the constructor to store this new form as the default instance
				' before InitializeComponent runs.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Helpbox
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As Helpbox)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' When the entry point's declaring type is this form, the first instance becomes
				' the default; any exception from the lookup is ignored.
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	Private Sub exit_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles exit_Renamed.Click
		Me.Close()
	End Sub

	Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		LinkLabel1.LinkVisited = True

		System.Diagnostics.Process.Start("http://www.lectures.example/galenslectures.html")

	End Sub


End Class
