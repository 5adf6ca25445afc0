' Lets the user pick, create or delete entries that live as files in the folder Cesta, in one of
' two modes chosen by useFrmData. With useFrmData = 1 it lists language files (.lge) plus a fixed
' Czech entry, previews the selected language on this form, and saves the choice. Otherwise it
' lists databases, each a base name shared by up to three files (.dir, .pic, .fil), and saves the
' chosen one. Load sets the button layout for the mode and calls FindFiles, which fills the list
' and selects the current Jazyk or Soubor. The handlers share module-level state such as strin, h,
' Cesta and iniCesta.
Option Strict Off
Option Explicit On
Friend Class frmDatabaze
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
	''' <summary>
	''' Default instance, created lazily by DefInstance and replaced whenever the previous form has
	''' been disposed.
	''' </summary>
	Private Shared frmDefInstance As frmDatabaze
	''' <summary>
	''' True only while DefInstance is running New, so the constructor knows to register itself as
	''' the default instance.
	''' </summary>
	Private Shared IniDefInstance As Boolean
	Public Shared Property DefInstance() As frmDatabaze
		Get
			If frmDefInstance Is Nothing OrElse frmDefInstance.IsDisposed Then
				IniDefInstance = True
				frmDefInstance = New frmDatabaze()
				IniDefInstance = False
			End If
			DefInstance = frmDefInstance
		End Get
		Set
			frmDefInstance = Value
		End Set
	End Property
#End Region

	''' <summary>
	''' Registers this form as the default instance only when none exists yet and either DefInstance
	''' is building it or this form's type declares the assembly's entry point; any exception from
	''' that reflection check is swallowed.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If frmDefInstance Is Nothing Then
			If IniDefInstance Then
				frmDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						frmDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub
	
	Private Declare Function ShellExecute Lib "shell32.dll"  _
		Alias "ShellExecuteA" (ByVal hWnd As Integer,  _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, ByVal lpFile As String,  _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String,  _
		ByVal nShowCmd As Integer) As Integer
	
	''' <summary>
	''' Opens URL with the shell's default handler: a null operation means the default verb, and 1
	''' shows the window normally. It returns ShellExecute's result, which the callers ignore.
	''' </summary>
	Private Function HyperJump(ByVal URL As String) As Integer
		
		Return ShellExecute(0, vbNullString, URL, vbNullString, vbNullString, 1)
		
	End Function
	
	''' <summary>
	''' Deletes all three files of the selected database after confirmation. It then selects the
	''' first remaining item, or disables OK and Delete when the list is empty.
	''' </summary>
	Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
		
		strin = lstDatabaze.SelectedItems(0).ToString
		If MsgBox(LoadLanguage("frmDatabaze", "cmdDel1") & " " & UCase(strin) & " ?",  _
				MsgBoxStyle.Question + MsgBoxStyle.YesNo, LoadLanguage("Others", "Question")) = MsgBoxResult.No Then Exit Sub
		
		KillFile(Cesta & "\" & strin & ".dir")
        KillFile(Cesta & "\" & strin & ".pic")
        KillFile(Cesta & "\" & strin & ".fil")
		
		lstDatabaze.Items.Remove(lstDatabaze.SelectedItems(0))
		
		If lstDatabaze.Items.Count = 0 Then
			cmdOK.Enabled = False
			cmdDel.Enabled = False
		Else
			lstDatabaze.SetSelected(0, True)
		End If
		
	End Sub
	
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		
		If useFrmData = 1 Then
' A new language is cloned from the current one's .lge file; if that file is missing, nothing
' happens.
XTryIT: 
			If IsFile(Cesta & "\" & Jazyk & ".lge") = False Then Exit Sub
			
			strin = Trim(InputBox(LoadLanguage("frmDatabaze", "NewLge1"), LoadLanguage("frmDatabaze", "NewLge2"), ""))
			If strin = "" Then Exit Sub
			
			' A name that already has a .lge file shows a message and jumps back to XTryIT to ask
			' again; an empty answer ends the loop.
			If IsFile(Cesta & "\" & strin & ".lge") = True Then
				MsgBox(LoadLanguage("Others", "Language") & " " & UCase(strin) & " " & LoadLanguage("Others", "Exists"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, frmMain.DefInstance.Text)
				GoTo XTryIT
			End If
			
			FileCopy(Cesta & "\" & Jazyk & ".lge", Cesta & "\" & strin & ".lge")
			
			' Overwrites the copied Info section so the new file identifies itself rather than the
			' language it was cloned from.
			WritePrivateProfileString("Info", "Language", strin, Cesta & "\" & strin & ".lge")
			WritePrivateProfileString("Info", "MadeBy", "?", Cesta & "\" & strin & ".lge")
			WritePrivateProfileString("Info", "ContactEmail", "?", Cesta & "\" & strin & ".lge")
			WritePrivateProfileString("Info", "ContactURL", "?", Cesta & "\" & strin & ".lge")
			WritePrivateProfileString("Info", "Version", "1.0", Cesta & "\" & strin & ".lge")
			
			lstDatabaze.Items.Add(strin)
			
			Dim winDir As String
			' GetWindowsDirectory fills the padded buffer and returns the number of characters
			' written, so Left keeps just the path; the new file then opens in Notepad for
			' editing.
			winDir = Space(255)
			h = GetWindowsDirectory(winDir, 255)
			Shell(Microsoft.VisualBasic.Left(winDir, h) & "\notepad.exe """ & Cesta & "\" & strin & ".lge""", AppWinStyle.NormalFocus)
		Else
			' In database mode newDatabase does the creation, and Tag "1" on the default instance
			' marks that a new database was made before the form closes.
			Call newDatabase()
            frmDatabaze.DefInstance.Tag = "1"
			Me.Close()
		End If
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		' Saves the selection under Setting/Database in the file at iniCesta.
		Soubor = lstDatabaze.SelectedItems(0).ToString
		WritePrivateProfileString("Setting", "Database", Soubor, iniCesta)
        Me.Close()
		
	End Sub
	
	Private Sub cmdUse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUse.Click
		
		Jazyk = lstDatabaze.SelectedItem.ToString
		WritePrivateProfileString("Setting", "Language", Jazyk, iniCesta)
		
		' The Czech entry may have no .lge file; in that case the choice is only saved and
		' changeLanguage is skipped.
		If Jazyk = "Czech" And IsFile(Cesta & "\" & Jazyk & ".lge") = False Then
            Me.Close()
		Else
			Call changeLanguage("frmMain")
            Me.Close()
		End If
		
	End Sub
	
	''' <summary>
	''' Case-insensitive search of the list; it falls through to False when nothing matches.
	''' </summary>
	Function checkDatabazeExist(ByRef Tex As String) As Boolean
		
		For a = 0 To lstDatabaze.Items.Count - 1
            If LCase(Tex) = LCase(lstDatabaze.Items.Item(a).ToString) Then Return True
		Next 
		
	End Function
	
	
	''' <summary>
	''' Returns the index of the case-insensitive match; with no match it falls through to the
	''' default 0, so the caller selects the first item.
	''' </summary>
	Function checkDatabazeIndex(ByRef Tex As String) As Short
		
		For a = 0 To lstDatabaze.Items.Count - 1
            If LCase(Tex) = LCase(lstDatabaze.Items.Item(a).ToString) Then Return a
		Next 
		
	End Function
	
	Private Sub Image1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image1.Click
		
		Call HyperJump("mailto:" & Image1.Tag.ToString)
		
	End Sub
	
	Private Sub Image2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image2.Click
		
		Call HyperJump("http://" & Image2.Tag.ToString)
		
	End Sub
	
    Private Sub lstDatabaze_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDatabaze.SelectedIndexChanged
        ' Language mode previews the selection by re-translating this form, then reads the contact
        ' fields from its .lge file.
        If useFrmData = 1 Then
            Jazyk = lstDatabaze.SelectedItem.ToString
            Call changeLanguage(Me.Name)
            ' Each read gets a fresh 255-character buffer, and h is the length copied. For
            ' example, an absent ContactEmail gives h = 0, an empty Tag and a hidden icon.
            INIstrin = New String(Microsoft.VisualBasic.ChrW(0), 255)
            h = GetPrivateProfileString("Info", "ContactEmail", "", INIstrin, 255, Cesta + "\" + Jazyk + ".lge")
            Image1.Tag = Microsoft.VisualBasic.Left(INIstrin, h)

            If h = 0 Then
                Image1.Visible = False
            Else
                Image1.Visible = True
            End If
            INIstrin = New String(Microsoft.VisualBasic.ChrW(0), 255)
            h = GetPrivateProfileString("Info", "ContactURL", "", INIstrin, 255, Cesta + "\" + Jazyk + ".lge")
            Image2.Tag = Microsoft.VisualBasic.Left(INIstrin, h)

            If h = 0 Then
                Image2.Visible = False
            Else
                Image2.Visible = True
            End If
        Else
            ' In database mode, OK and Delete are usable only while something is selected.
            If lstDatabaze.SelectedItems.Count > 0 Then
                cmdOK.Enabled = True
                cmdDel.Enabled = True
            Else
                cmdOK.Enabled = False
                cmdDel.Enabled = False
            End If

        End If

    End Sub

    Private Sub frmDatabaze_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call changeLanguage(Me.Name)

        cmdNew.Enabled = True

        ' Language mode shows Use and New and hides OK and Delete; database mode shows OK, New and
        ' Delete stacked at 24, 64 and 104.
        If useFrmData = 1 Then
            cmdUse.Top = 104
            cmdUse.Visible = True
            cmdOK.Visible = False
            cmdDel.Visible = False

            cmdUse.Top = 64
            cmdNew.Top = 104
        Else
            cmdOK.Top = 24
            cmdNew.Top = 64
            cmdDel.Top = 104
            cmdUse.Visible = False
            cmdOK.Visible = True
            cmdDel.Visible = True
        End If

        FindFiles()

    End Sub

    Private Sub FindFiles()

        Dim FileArray() As String = IO.Directory.GetFiles(Cesta)
        Dim pass As Boolean

        lstDatabaze.Items.Clear()
        If useFrmData = 1 Then lstDatabaze.Items.Add("Czech")

        For Each FoundFile As String In FileArray
            Dim FI As New IO.FileInfo(FoundFile)
            pass = False
            If useFrmData = 1 Then
                ' Matching on lowercased names means the case of the extension does not matter.
                If LCase(FoundFile) Like "*.lge" Then pass = True
            Else
                If LCase(FoundFile) Like "*.pic" Or LCase(FoundFile) Like "*.dir" Or LCase(FoundFile) Like "*.fil" Then pass = True
            End If

            If pass Then
                ' Drops the four-character extension, so Photos.dir, Photos.pic and Photos.fil all
                ' give Photos, and the existence check keeps a single entry.
                strin = Microsoft.VisualBasic.Left(FI.Name, Len(FI.Name) - 4)

                If Not (checkDatabazeExist(strin)) Then lstDatabaze.Items.Add(strin)
            End If

        Next

        If lstDatabaze.Items.Count = 0 Then
            cmdOK.Enabled = False
            cmdDel.Enabled = False
        Else
            If useFrmData = 1 Then
                ' Selects the current language or database; if it is absent, checkDatabazeIndex
                ' yields 0 and the first item is selected.
                lstDatabaze.SetSelected(checkDatabazeIndex(Jazyk), True)
            Else
                lstDatabaze.SetSelected(checkDatabazeIndex(Soubor), True)
            End If
        End If

    End Sub

End Class
