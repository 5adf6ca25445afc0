Imports System.Drawing.Imaging

''' <summary>
''' Lays out the program's folder in a temporary folder (settings, Czech.lge and the database
''' "Test": two picture folders, one with a subfolder, two filters, stored answers) and starts the
''' main window on it as the program does.
''' </summary>
Module Pomocnik

	Public Slozka As String

	Public Function spustit() As frmMain
		Slozka = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
		Directory.CreateDirectory(Path.Combine(Slozka, "pics1", "sub"))
		Directory.CreateDirectory(Path.Combine(Slozka, "pics2"))
		obrazek("pics1/a.jpg", ImageFormat.Jpeg)
		obrazek("pics1/b.gif", ImageFormat.Gif)
		obrazek("pics1/sub/c.bmp", ImageFormat.Bmp)
		obrazek("pics2/d.jpg", ImageFormat.Jpeg)
		File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Czech.lge"), Path.Combine(Slozka, "Czech.lge"))
		zapsat("PhotoFilterSpace.ini", "[Setting]", "Language=Czech", "Database=Test")
		zapsat("Test.dir", Path.Combine(Slozka, "pics1"), Path.Combine(Slozka, "pics2"))
		zapsat("Test.fil", "[Barva]", "cervena", "modra", "[Misto]", "doma")
		zapsat("Test.pic", "[a.jpg]", "Barva=cervena", "Misto=doma", "[b.gif]", "Barva=modra")

		frmMain.DefInstance.Close()
		Cesta = Slozka
		frmMain.DefInstance.Show()
		Return frmMain.DefInstance
	End Function

	Public Sub obrazek(ByVal Soubor As String, ByVal Format As ImageFormat)
		Using Bmp As New Bitmap(40, 30)
			Bmp.Save(Path.Combine(Slozka, Soubor), Format)
		End Using
	End Sub

	Public Sub zapsat(ByVal Soubor As String, ByVal ParamArray Radky() As String)
		File.WriteAllLines(Path.Combine(Slozka, Soubor), Radky)
	End Sub

	Public Function precist(ByVal Soubor As String) As String
		Return File.ReadAllText(Path.Combine(Slozka, Soubor)).Replace(vbCr, "")
	End Function

	''' <summary>
	''' The texts of the items, sorted: folders are scanned in the file system's order.
	''' </summary>
	Public Function nazvy(ByVal Seznam As ListView) As String
		Dim Texty As New List(Of String)
		For Each Polozka As ListViewItem In Seznam.Items
			Texty.Add(Polozka.Text)
		Next
		Texty.Sort()
		Return String.Join(" ", Texty)
	End Function

	Public Sub vybrat(ByVal Seznam As ListView, ByVal Text As String)
		Seznam.SelectedItems.Clear()
		Seznam.FindItemWithText(Text).Selected = True
	End Sub

	Private WithEvents Casovac As New Timer With {.Interval = 100}
	Private ReadOnly Odpovedi As New Queue(Of String)

	''' <summary>
	''' Answers the next dialogs the program opens, one answer each, as a user would: the text goes
	''' into the dialog's text box, then its default button (OK, Yes) is pressed; a dialog with
	''' neither is closed. So no test waits for input.
	''' </summary>
	Public Sub odpovedet(ByVal ParamArray Texty() As String)
		Array.ForEach(Texty, AddressOf Odpovedi.Enqueue)
		Casovac.Start()
	End Sub

	Private Sub Casovac_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Casovac.Tick
		Dim Okno As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
		If Okno Is Nothing Then Exit Sub
		Dim Text As String = Odpovedi.Dequeue()
		If Odpovedi.Count = 0 Then Casovac.Stop()
		For Each Pole As TextBox In Okno.Controls.OfType(Of TextBox)()
			Pole.Text = Text
		Next
		If Okno.AcceptButton Is Nothing Then Okno.Close() Else Okno.AcceptButton.PerformClick()
	End Sub

End Module
