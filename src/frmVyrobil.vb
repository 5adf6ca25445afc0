Option Strict Off
Option Explicit On
Friend Class frmVyrobil
	Inherits System.Windows.Forms.Form

	Private Shared frmDefInstance As frmVyrobil
	Private Shared IniDefInstance As Boolean

	Public Shared Property DefInstance() As frmVyrobil
		Get
			' A disposed form cannot be shown again, so a closed dialog is replaced by a new one.
			If frmDefInstance Is Nothing OrElse frmDefInstance.IsDisposed Then
				' The flag makes the constructor register the new form as the default instance.
				IniDefInstance = True
				frmDefInstance = New frmVyrobil()
				IniDefInstance = False
			End If
			Return frmDefInstance
		End Get
		Set(ByVal Value As frmVyrobil)
			frmDefInstance = Value
		End Set
	End Property

	Public Sub New()
		MyBase.New()
		If frmDefInstance Is Nothing Then
			If IniDefInstance Then
				frmDefInstance = Me
			Else
				Try
					' EntryPoint is Nothing when the assembly has no entry point; the empty Catch
					' absorbs that.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						frmDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub
	
	'Program to load an URL in the default browser
	Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
	
	Private Function HyperJump(ByVal URL As String) As Integer
		HyperJump = ShellExecute(0, vbNullString, URL, vbNullString, vbNullString, 1)
	End Function
	
	''' <summary>
	''' Serves both links; the label text is passed to the shell, so it must stay a complete mailto
	''' or web address.
	''' </summary>
	Private Sub llbMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbMail.LinkClicked, llbVb.LinkClicked
		'Start your Internet browser pointing at your web page when the user clicks
		'on the Web page LinkLabel
		Dim Odkaz As System.Windows.Forms.LinkLabel = CType(sender, System.Windows.Forms.LinkLabel)
		Odkaz.LinkVisited = True
		'Detects when the user clicks the LinkLabel
		'The HyperJump function passes the Web address to shell32.dll and
		'Microsoft Windows shell directs the web address to your Internet browser
		'This opens a browser instance and loads the page
		HyperJump(Odkaz.Text)
	End Sub

	Private Sub lblLic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLic.Click
        Dim frm As New frmReport
        frm.ShowDialog(Me)
    End Sub

	Private Sub frmVyrobil_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Verze As System.Diagnostics.FileVersionInfo
		Verze = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        lblApp.Text = Verze.LegalTrademarks & "  " & Verze.ProductName & "  Version " & Verze.FileMajorPart & "." & Verze.FileMinorPart & "." & Verze.FileBuildPart

        lblCop.Text = "Copyright © " & Mid(Verze.LegalCopyright, 2, 9) & " by " & Verze.CompanyName

        Me.Text = LoadLanguage("frmVyrobil", "Caption")
    End Sub

    Private Sub frmVyrobil_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' The form sees this key because KeyPreview is on.
        If e.KeyData = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub picLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLog.Click
        Me.Close()
    End Sub
End Class
