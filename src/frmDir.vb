' Keeps a list of folder paths in a combo box, stored in the text file Cesta\Soubor.dir with one
' path per line. Load fills the list from that file, and Add and Delete edit it while enabling or
' disabling the controls. Use writes the list back to the file and closes the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmDir
	Inherits System.Windows.Forms.Form

	Private Shared frmDefInstance As frmDir
	Private Shared IniDefInstance As Boolean

	''' <summary>
	''' Creates a new form when none exists or the last one was disposed. IniDefInstance is True
	''' only while that form is being constructed.
	''' </summary>
	Public Shared Property DefInstance() As frmDir
		Get
			If frmDefInstance Is Nothing OrElse frmDefInstance.IsDisposed Then
				IniDefInstance = True
				frmDefInstance = New frmDir()
				IniDefInstance = False
			End If
			Return frmDefInstance
		End Get
		Set(ByVal value As frmDir)
			frmDefInstance = value
		End Set
	End Property

    ''' <summary>
    ''' Delete is enabled only when the combo text matches a listed path, so cmdDel_Click gets an
    ''' index that checkDirIndex can find.
    ''' </summary>
    Private Sub cboDirs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDirs.SelectedIndexChanged
        If Not Me.checkDirExist(CType(sender, System.Windows.Forms.ComboBox).Text) Then
            Me.cmdDel.Enabled = False
        Else
            Me.cmdDel.Enabled = True
        End If
    End Sub


	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        If fbdMain.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Paths are not checked for duplicates. The new path becomes the last item and the current
        ' text.
        Me.cboDirs.Items.Add(fbdMain.SelectedPath)
        Me.cboDirs.Text = Me.cboDirs.Items(Me.cboDirs.Items.Count - 1).ToString
        Me.cboDirs.Enabled = True
        Me.cmdDel.Enabled = True
        Me.cmdUse.Enabled = True
	End Sub

	Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        ' Removes the first item that matches the text, ignoring case. Then the last remaining
        ' item becomes current, or all three controls are disabled when the list is empty.
        Me.cboDirs.Items.RemoveAt(Me.checkDirIndex(Me.cboDirs.Text))
        Me.cboDirs.Text = ""
        If Me.cboDirs.Items.Count = 0 Then
            Me.cboDirs.Enabled = False
            Me.cmdUse.Enabled = False
            Me.cmdDel.Enabled = False
        Else
            Me.cboDirs.Text = Me.cboDirs.Items(Me.cboDirs.Items.Count - 1).ToString
        End If
    End Sub

	Private Sub cmdUse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUse.Click
        ' The file is written only if checkAttr returns True. Output mode replaces the file's
        ' contents, writing one item per line through file number 1.
        If checkAttr(Cesta & "\" & Soubor & ".dir") = True Then
            FileOpen(1, Cesta & "\" & Soubor & ".dir", OpenMode.Output)
            For a = 0 To Me.cboDirs.Items.Count - 1
                PrintLine(1, Me.cboDirs.Items(a).ToString)
            Next
            FileClose(1)
        End If
        a = -333
        Me.Close()
	End Sub


	Private Sub frmDir_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        changeLanguage(Me.Name)
        ' The list is replaced only when the .dir file exists. Each line becomes one item, in file
        ' order.
        If Not Dir(Cesta & "\" & Soubor & ".dir") = "" Then
            Me.cboDirs.Items.Clear()
            FileOpen(1, Cesta & "\" & Soubor & ".dir", OpenMode.Input)
            Do While Not EOF(1)
                strin = LineInput(1)
                Me.cboDirs.Items.Add(strin)
            Loop
            FileClose(1)
            If Not Me.cboDirs.Items.Count = 0 Then
                Me.cboDirs.Text = Me.cboDirs.Items(Me.cboDirs.Items.Count - 1).ToString
                Me.cboDirs.Enabled = True
                Me.cmdDel.Enabled = True
                Me.cmdUse.Enabled = True
            End If
        End If
        If Tips Then MsgBox(LoadLanguage("Tips", "Dir1"), MsgBoxStyle.Information, frmMain.DefInstance.Text)
	End Sub


	''' <summary>
	''' Tex is trimmed and lowercased, but items are only lowercased, so " C:\Pics " matches
	''' "c:\pics". With no match the result stays at its default, False.
	''' </summary>
	Function checkDirExist(ByRef Tex As String) As Boolean
		For a = 0 To Me.cboDirs.Items.Count - 1
			If VB.LCase(Trim(Tex)) = VB.LCase(Me.cboDirs.Items(a).ToString) Then
				checkDirExist = True
				Exit For
			End If
		Next 
	End Function

	''' <summary>
	''' Uses the same comparison as checkDirExist and returns the first matching index, or -1 when
	''' nothing matches.
	''' </summary>
	Function checkDirIndex(ByRef Tex As String) As Short
		checkDirIndex = -1
		For a = 0 To Me.cboDirs.Items.Count - 1
			If VB.LCase(Trim(Tex)) = VB.LCase(Me.cboDirs.Items(a).ToString) Then
				checkDirIndex = a
				Exit For
			End If
		Next 
	End Function

    Private Sub frmDir_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' With an empty list, the main form's list view is cleared and loadPics(False) is called.
        If Me.cboDirs.Items.Count = 0 Then
            frmMain.DefInstance.lsvPicsMem.Items.Clear()
            loadPics(False)
        End If
    End Sub

    Private Sub frmDir_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Tips Then MsgBox(LoadLanguage("Tips", "Dir2"), MsgBoxStyle.Information, frmMain.DefInstance.Text)
    End Sub
End Class
