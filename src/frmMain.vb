Option Strict Off
Option Explicit On
Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Backing field for DefInstance; it holds one form at a time and is replaced once that form is
	''' disposed.
	''' </summary>
	Private Shared frmDefInstance As frmMain
	Private Shared IniDefInstance As Boolean

	''' <summary>
	''' Gives every caller the same main window. The getter builds a new one when none exists or the
	''' last one was disposed, so after Close the next access creates a fresh form whose Load runs
	''' again. The tests start each run this way.
	''' </summary>
	Public Shared Property DefInstance() As frmMain
		Get
			If frmDefInstance Is Nothing OrElse frmDefInstance.IsDisposed Then
				' True only while the getter's constructor call runs.
				IniDefInstance = True
				frmDefInstance = New frmMain()
				IniDefInstance = False
			End If
			Return frmDefInstance
		End Get
		Set(ByVal value As frmMain)
			frmDefInstance = value
		End Set
	End Property

	' The picture given on the command line, as the association's open command passes it.
	Private Shared cmdObrazek As String

	<STAThread()> Public Shared Sub Main()
		' Strips every double quote, so a path passed quoted, as the association's "%1" command
		' does, becomes a bare path. The whole command line is kept as one path, so spaces in it
		' survive.
		cmdObrazek = Replace(Command(), Chr(34), "")
		' The message loop runs until this form closes, so closing the main window ends the
		' program.
		Application.Run(DefInstance)
	End Sub

#Region "Form events"

	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The program's folder holds the settings, the languages and the databases.
		If Cesta = "" Then Cesta = Application.StartupPath
		' Every profile read and write of the settings goes to this file, next to the databases.
		iniCesta = Cesta & "\PhotoFilterSpace.ini"
		Mask = "*"
		' Tips is on only when the stored value is exactly 1. A missing key or file gives the
		' default 0, so it is off.
		Tips = GetPrivateProfileInt("Setting", "Tips", 0, iniCesta) = 1
		miTips.Checked = Tips

		StartCursor()
		checkDatabases()
		LoadLastFiles("")
		' loadDatabase lists the filters, then calls loadDirs to fill the picture list.
		loadDatabase()
		RestoreCursor()
	End Sub

	Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		' Shown fires once the window is visible, so the viewer opens modally over a filled list.
		' openPicture first sets picIndex, the position the viewer reads. An empty command line
		' opens nothing.
		If cmdObrazek <> "" Then
			openPicture(cmdObrazek)
			frmView.DefInstance.ShowDialog()
		End If
	End Sub

	Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		' Closing puts the system cursor back. A test checks that after End it equals lngOldCursor
		' again.
		RestoreCursor()
	End Sub

	Public Sub mi_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuData.DrawItem, miNew.DrawItem, miLoad.DrawItem, MenuItem1.DrawItem, miEnd.DrawItem, mnuPics.DrawItem, miAll.DrawItem, miNews.DrawItem, miMask.DrawItem, MenuItem2.DrawItem, miModifyDirs.DrawItem, mnuFilters.DrawItem, miAdd.DrawItem, miRename.DrawItem, miDel.DrawItem, mnuAct.DrawItem, miNastavit.DrawItem, miFiltrovat.DrawItem, mnuLge.DrawItem, mnuHelp.DrawItem, miTips.DrawItem, miAss.DrawItem, MenuItem3.DrawItem, miAbout.DrawItem, ciShow.DrawItem, ciOpen.DrawItem, ciLastFile.DrawItem, ciUseCur.DrawItem, ciNone.DrawItem, MenuItem4.DrawItem, ciAll.DrawItem, ciNews.DrawItem, ciMask.DrawItem, ciModifyDirs.DrawItem, ciAdd.DrawItem, ciRename.DrawItem, ciDel.DrawItem
		' Each item shows the icon of imgMain at its position in its menu.
		Dim Polozka As MenuItem = CType(sender, MenuItem)
		' The icon is chosen by the item's Index within its own menu, not by the item. Items at
		' the same position in different menus therefore share an icon, and moving an item changes
		' its icon.
		COOLMenusOfficeXP2.DrawItem(e, Polozka, imgMain.Images.Item(Polozka.Index))
	End Sub

	Public Sub mi_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuData.MeasureItem, miNew.MeasureItem, miLoad.MeasureItem, MenuItem1.MeasureItem, miEnd.MeasureItem, mnuPics.MeasureItem, miAll.MeasureItem, miNews.MeasureItem, miMask.MeasureItem, MenuItem2.MeasureItem, miModifyDirs.MeasureItem, mnuFilters.MeasureItem, miAdd.MeasureItem, miRename.MeasureItem, miDel.MeasureItem, mnuAct.MeasureItem, miNastavit.MeasureItem, miFiltrovat.MeasureItem, mnuLge.MeasureItem, mnuHelp.MeasureItem, miTips.MeasureItem, miAss.MeasureItem, MenuItem3.MeasureItem, miAbout.MeasureItem, ciShow.MeasureItem, ciOpen.MeasureItem, ciLastFile.MeasureItem, ciUseCur.MeasureItem, ciNone.MeasureItem, MenuItem4.MeasureItem, ciAll.MeasureItem, ciNews.MeasureItem, ciMask.MeasureItem, ciModifyDirs.MeasureItem, ciAdd.MeasureItem, ciRename.MeasureItem, ciDel.MeasureItem
		COOLMenusOfficeXP2.MeasureItem(e, CType(sender, MenuItem))
	End Sub

#End Region

#Region "Pictures"

	Private Sub lsvPics_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvPics.SelectedIndexChanged
		Dim i As Integer
		Dim Obrazek As String
		Dim Typ As String

		If lsvPics.SelectedItems.Count = 0 Then Exit Sub
		' Tag holds the full path, while Text holds the file name that names the picture's section
		' in the .pic file.
		Obrazek = lsvPics.SelectedItems.Item(0).Tag.ToString

		' The Answer column shows what is stored for the picture.
		For i = 0 To lsvFilters.Items.Count - 1
			' The buffer is 255 nulls. The call returns how many characters it copied, and Left
			' cuts the padding off. For "Barva=cervena" h is 7 and the column shows "cervena". A
			' missing key gives the default "" and h = 0.
			INIstrin = New String(Chr(0), 255)
			h = GetPrivateProfileString(lsvPics.SelectedItems.Item(0).Text, lsvFilters.Items.Item(i).Text, "", INIstrin, 255, Cesta & "\" & Soubor & ".pic")
			lsvFilters.Items.Item(i).SubItems.Item(1).Text = Microsoft.VisualBasic.Left(INIstrin, h)
		Next
		' Keeps the combo in step with the newly shown answer of the selected filter.
		If lsvFilters.SelectedItems.Count > 0 Then cboFilter.Text = lsvFilters.SelectedItems.Item(0).SubItems.Item(1).Text

		' Image.FromFile keeps the file open until the image is disposed, so the old image is
		' released before it is replaced.
		If Not IsNothing(imgView.Image) Then imgView.Image.Dispose()
		imgView.Image = Nothing
		imgView.Cursor = System.Windows.Forms.Cursors.Default
		' The last four characters, lowercased, pick the kind: "X.CUR" gives ".cur".
		Typ = LCase(Microsoft.VisualBasic.Right(Obrazek, 4))
		ciUseCur.Enabled = (Typ = ".cur" Or Typ = ".ani")
		If ciUseCur.Enabled Then
			' A cursor can't be drawn as an image, so the preview takes it as its cursor; where the
			' handle makes no cursor, the default stays.
			Try
				imgView.Cursor = New System.Windows.Forms.Cursor(LoadCursorFromFilePtr(Obrazek))
			Catch
			End Try
		Else
			imgView.Image = Image.FromFile(Obrazek)
		End If
		imgView.Visible = True
	End Sub

	Private Sub ciShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciShow.Click, lsvPics.DoubleClick
		If lsvPics.SelectedItems.Count = 0 Then Exit Sub
		' picIndex is the shared position that frmView shows. Double-clicking a picture opens the
		' viewer the same way.
		picIndex = lsvPics.SelectedItems.Item(0).Index
		frmView.DefInstance.ShowDialog()
	End Sub

	''' <summary>
	''' Makes a picture given by its path the one to view; a picture not listed is added first.
	''' </summary>
	Friend Sub openPicture(ByVal Obrazek As String)
		' Matching is by file name only, through checkPicItemIndex, which gives -1 when the name
		' isn't listed. A new picture is appended and picIndex becomes its index: with four
		' listed, it becomes 4.
		Dim fiFile As New System.IO.FileInfo(Obrazek)
		picIndex = checkPicItemIndex(fiFile.Name)
		If picIndex = -1 Then
			lsvPics.Items.Add(fiFile.Name).Tag = fiFile.FullName
			picIndex = lsvPics.Items.Count - 1
		End If
	End Sub

	Public Sub ciLastFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciLastFile.Click
		' The clicked item's Index within its menu chooses the recent program; a test finds its
		' first program at index 1.
		runProg(CType(sender, System.Windows.Forms.MenuItem).Index)
	End Sub

	Private Sub ciUseCur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciUseCur.Click
		If lsvPics.SelectedItems.Count = 0 Then Exit Sub
		UseCursor(lsvPics.SelectedItems.Item(0).Tag.ToString)
	End Sub

	Private Sub ciNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciNone.Click
		RestoreCursor()
	End Sub

	Private Sub miAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAll.Click, ciAll.Click
		' A mask of "*" lists everything. miNews_Click and miMask_Click below follow the same
		' pattern: set what loadPics reads, check one item pair, reload.
		Mask = "*"
		checkSet(True, False, False)
		loadPics()
	End Sub

	Private Sub miNews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNews.Click, ciNews.Click
		miNewsTag = True
		checkSet(False, True, False)
		loadPics()
	End Sub

	Private Sub miMask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miMask.Click, ciMask.Click
		Dim Maska As String
		' Cancel or an empty mask keeps the current one.
		Maska = Trim(InputBox(LoadLanguage("frmMain", "Mask1"), LoadLanguage("frmMain", "Mask2"), Mask))
		If Maska <> "" Then Mask = Maska
		checkSet(False, False, True)
		loadPics()
	End Sub

	''' <summary>
	''' The checked item of both menus shows which set of pictures is listed.
	''' </summary>
	Private Sub checkSet(ByVal Vse As Boolean, ByVal Nove As Boolean, ByVal Maska As Boolean)
		' Each caller passes exactly one True, so one item pair is checked in the main menu and
		' its context-menu twin.
		miAll.Checked = Vse
		ciAll.Checked = Vse
		miNews.Checked = Nove
		ciNews.Checked = Nove
		miMask.Checked = Maska
		ciMask.Checked = Maska
	End Sub

	Private Sub miModifyDirs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miModifyDirs.Click, ciModifyDirs.Click
		' a is reset so that only frmDir's Use, which sets it to -333, triggers a reload of the
		' folders.
		a = 0
		frmDir.DefInstance.ShowDialog()
		If a = -333 Then loadDirs()
	End Sub

#End Region

#Region "Filters"

	Private Sub lsvFilters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvFilters.SelectedIndexChanged
		If lsvFilters.SelectedItems.Count = 0 Then Exit Sub
		clickItemFilter(lsvFilters.SelectedItems.Item(0).Index)
	End Sub

	Private Sub cboFilter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilter.SelectionChangeCommitted
		' Or evaluates both sides. SelectedIndex is -1 when the change didn't pick a listed
		' answer.
		If lsvFilters.SelectedItems.Count = 0 Or cboFilter.SelectedIndex = -1 Then Exit Sub
		lsvFilters.SelectedItems.Item(0).SubItems.Item(1).Text = cboFilter.SelectedItem.ToString
	End Sub

	Private Sub cboFilter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFilter.KeyUp
		If lsvFilters.SelectedItems.Count = 0 Then Exit Sub
		' Every key press copies the typed text into the answer column, which miNastavit_Click
		' later stores.
		lsvFilters.SelectedItems.Item(0).SubItems.Item(1).Text = cboFilter.Text
	End Sub

	Private Sub cboFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilter.Leave
		' A typed answer the filter lacks joins its answers in the .fil file.
		If lsvFilters.SelectedItems.Count = 0 Or cboFilter.Text = "" Then Exit Sub
		If checkFilterExist(cboFilter.Text) Then Exit Sub
		' Mode 2 adds the answer to the filter's section of the .fil file. A test shows it listed
		' ahead of the older answers once they are reloaded.
		modifyFIL(lsvFilters.SelectedItems.Item(0).Text, cboFilter.Text, 2)
		cboFilter.Items.Add(cboFilter.Text)
	End Sub

	Private Sub miAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAdd.Click, ciAdd.Click
		Dim Nazev As String
		Nazev = Trim(InputBox(LoadLanguage("frmMain", "AddFilter1"), LoadLanguage("frmMain", "AddFilter2")))
		If Nazev = "" Then Exit Sub
		' The name check ignores case: "barva" finds the filter "Barva", so names differing only
		' in case are refused.
		If checkItemFilterExist(Nazev) Then
			filterExists(Nazev)
		Else
			addFilter(Nazev)
		End If
	End Sub

	Friend Sub addFilter(ByVal Nazev As String)
		' The header goes at the end of the file with no answers under it. File number 1 is the
		' same one loadDatabase uses.
		FileOpen(1, Cesta & "\" & Soubor & ".fil", OpenMode.Append)
		PrintLine(1, "[" & Nazev & "]")
		FileClose(1)
		' The empty subitem makes SubItems(1), the answer column, exist for the code that reads
		' and writes it.
		lsvFilters.Items.Add(Nazev).SubItems.Add("")
	End Sub

	Private Sub filterExists(ByVal Nazev As String)
		MsgBox(LoadLanguage("Others", "Filter") & " " & UCase(Nazev) & " " & LoadLanguage("Others", "Exists"), MsgBoxStyle.Information, Me.Text)
	End Sub

	Private Sub miRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRename.Click, ciRename.Click
		Dim Nazev As String
		If lsvFilters.SelectedItems.Count = 0 Then Exit Sub
		Nazev = Trim(InputBox(LoadLanguage("frmMain", "RenameFilter1"), LoadLanguage("frmMain", "RenameFilter2"), lsvFilters.SelectedItems.Item(0).Text))
		' An unchanged name needs no rewrite, so it is skipped as well as an empty one.
		If Nazev = "" Or Nazev = lsvFilters.SelectedItems.Item(0).Text Then Exit Sub
		If checkItemFilterExist(Nazev) Then
			filterExists(Nazev)
		Else
			renameFilter(Nazev)
		End If
	End Sub

	''' <summary>
	''' Renames the selected filter: its header in the .fil file, its key in every picture's
	''' section of the .pic file and its item.
	''' </summary>
	Friend Sub renameFilter(ByVal Nazev As String)
		' Both calls read the old name from the selected item, so the item's text changes only
		' after the files are rewritten. Mode 1 renames the .fil header; mode 2 renames the key in
		' every picture's section.
		modifyFIL(lsvFilters.SelectedItems.Item(0).Text, Nazev, 1)
		modifyPIC(lsvFilters.SelectedItems.Item(0).Text, Nazev, 2)
		lsvFilters.SelectedItems.Item(0).Text = Nazev
	End Sub

	Private Sub miDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDel.Click, ciDel.Click
		If lsvFilters.SelectedItems.Count = 0 Then Exit Sub
		If MsgBox(LoadLanguage("frmMain", "DelFilter1") & " " & UCase(lsvFilters.SelectedItems.Item(0).Text) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LoadLanguage("Others", "Question")) = MsgBoxResult.No Then Exit Sub
		deleteFilter()
	End Sub

	Friend Sub deleteFilter()
		' With an empty new name the same modes remove the header with its answers and the key in
		' each section, as the tests check.
		modifyFIL(lsvFilters.SelectedItems.Item(0).Text, "", 1)
		modifyPIC(lsvFilters.SelectedItems.Item(0).Text, "", 2)
		lsvFilters.SelectedItems.Item(0).Remove()
		' The combo held the deleted filter's answers, so it is emptied.
		cboFilter.Items.Clear()
		cboFilter.Text = ""
	End Sub

	''' <summary>
	''' Stores each filter's answer for the selected picture; an empty answer removes the key.
	''' </summary>
	Private Sub miNastavit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNastavit.Click
		Dim i As Integer
		If lsvPics.SelectedItems.Count = 0 Then Exit Sub
		For i = 0 To lsvFilters.Items.Count - 1
			If lsvFilters.Items.Item(i).SubItems.Item(1).Text = "" Then
				' Passing Nothing as the value makes the profile API delete the key instead of
				' storing an empty one.
				WritePrivateProfileString(lsvPics.SelectedItems.Item(0).Text, lsvFilters.Items.Item(i).Text, Nothing, Cesta & "\" & Soubor & ".pic")
			Else
				WritePrivateProfileString(lsvPics.SelectedItems.Item(0).Text, lsvFilters.Items.Item(i).Text, lsvFilters.Items.Item(i).SubItems.Item(1).Text, Cesta & "\" & Soubor & ".pic")
			End If
		Next
	End Sub

	Private Sub miFiltrovat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFiltrovat.Click
		' The tests show loadPics(True) listing only pictures that match every non-empty answer,
		' ignoring case.
		loadPics(True)
	End Sub

#End Region

#Region "Databases, languages and the rest"

	''' <summary>
	''' Lists the filters of the database, the [headers] of its .fil file, then its pictures.
	''' </summary>
	Friend Sub loadDatabase()
		lsvFilters.Items.Clear()
		cboFilter.Items.Clear()
		cboFilter.Text = ""
		If IsFile(Cesta & "\" & Soubor & ".fil") Then
			FileOpen(1, Cesta & "\" & Soubor & ".fil", OpenMode.Input)
			Do Until EOF(1)
				strin = LineInput(1)
				' Mid drops the first and last characters, so "[Barva]" gives "Barva". Answer
				' lines don't start with "[" and are skipped.
				If Microsoft.VisualBasic.Left(strin, 1) = "[" Then lsvFilters.Items.Add(Mid(strin, 2, Len(strin) - 2)).SubItems.Add("")
			Loop
			FileClose(1)
		End If
		loadDirs()
	End Sub

	Private Sub miNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNew.Click
		Dim Stara As String = Soubor
		newDatabase()
		' newDatabase leaves Soubor unchanged when no new name is accepted, for example when a
		' database with that name already exists. Only a change reloads.
		If Soubor <> Stara Then loadDatabase()
	End Sub

	Private Sub miLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miLoad.Click
		' 0 makes frmDatabaze list databases and 1 makes it list languages. The database is
		' reloaded after the dialog whether or not another was picked.
		useFrmData = 0
		frmDatabaze.DefInstance.ShowDialog()
		loadDatabase()
	End Sub

	Private Sub mnuLge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLge.Click
		useFrmData = 1
		frmDatabaze.DefInstance.ShowDialog()
		' Reset so the next opening lists databases again.
		useFrmData = 0
	End Sub

	Private Sub miTips_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTips.Click
		Tips = Not Tips
		miTips.Checked = Tips
		' Writes "1" or "0", the values the Load event reads back.
		WritePrivateProfileString("Setting", "Tips", IIf(Tips, "1", "0"), iniCesta)
	End Sub

	Private Sub miAss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAss.Click
		frmAssoc.DefInstance.ShowDialog()
	End Sub

	Private Sub miAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAbout.Click
		frmVyrobil.DefInstance.ShowDialog()
	End Sub

	Private Sub miEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEnd.Click
		' Closing the main form ends Application.Run.
		Me.Close()
	End Sub

#End Region

End Class
