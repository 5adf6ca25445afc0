''' <summary>
''' Checks the viewer and the features around it on the Test database. Turning a picture stores its
''' angle as RotateState in the picture's .pic section, stepping wraps around the list, and a stored
''' angle is applied whenever a picture is shown. Further tests cover recent programs, cursor files,
''' file associations, command-line pictures and the about box. picIndex is the position that both
''' windows share, so each test sets it before showing the viewer. rotace reads the stored angle as
''' the main window reads answers, cutting the buffer to the returned length.
''' </summary>
Public Class ViewerTests

	Private Function rotace(ByVal Obrazek As String) As String
		Dim Hodnota As String = New String(Chr(0), 255)
		' A missing key gives a length of 0, so rotace returns "" for an unturned picture.
		Dim Delka As Integer = GetPrivateProfileString(Obrazek, "RotateState", "", Hodnota, 255, Cesta & "\Test.pic")
		Return Hodnota.Substring(0, Delka)
	End Function

	<Fact>
	Public Sub ViewerShowsStepsAroundRotatesAndReturnsToTheList()
		With spustit()
			picIndex = .lsvPics.FindItemWithText("a.jpg").Index
			Dim Prohlizec As frmView = frmView.DefInstance
			Prohlizec.Show()
			Assert.Equal("a.jpg", Prohlizec.lblTitle.Text)
			Assert.Equal(New Size(40, 30), Prohlizec.picBox.Size)

			Prohlizec.ciRight.PerformClick()
			Assert.Equal("90", rotace("a.jpg"))
			' A right turn swaps the 40×30 picture to 30×40.
			Assert.Equal(New Size(30, 40), Prohlizec.picBox.Image.Size)
			Prohlizec.ciLeft.PerformClick()
			Prohlizec.ciLeft.PerformClick()
			' One right and two left turns leave -90, which is stored as 270.
			Assert.Equal("270", rotace("a.jpg"))
			Prohlizec.ciRight.PerformClick()
			' A further right turn reaches 360, a full turn, so the key is removed.
			Assert.Equal("", rotace("a.jpg"))

			' From the last index nextPic wraps to the first picture, and backPic then wraps back
			' to the last.
			picIndex = .lsvPics.Items.Count - 1
			Prohlizec.nextPic()
			Assert.Equal(.lsvPics.Items.Item(0).Text, Prohlizec.lblTitle.Text)
			Prohlizec.backPic()
			Assert.Equal(.lsvPics.Items.Count - 1, picIndex)
			Prohlizec.Close()
			' Closing the viewer selects the picture it showed in the main list.
			Assert.Equal(picIndex, .lsvPics.SelectedItems.Item(0).Index)

			' Shown as the program shows it, the closed viewer is shown again with the stored turn.
			Dim Obrazky As New List(Of Size)
			' Records each shown image's size to see which turn was applied at display time.
			AddHandler frmView.DefInstance.Shown, Sub() Obrazky.Add(frmView.DefInstance.picBox.Image.Size)
			vybrat(.lsvPics, "a.jpg")
			' One answer for each of the two modal showings below, so each ShowDialog returns.
			odpovedet("", "")
			.ciShow.PerformClick()
			WritePrivateProfileString("a.jpg", "RotateState", "90", Cesta & "\Test.pic")
			.ciShow.PerformClick()
			' The first showing is unturned. The second, made after 90 was stored, opens turned,
			' because the closed viewer reads the stored angle again when shown.
			Assert.Equal({New Size(40, 30), New Size(30, 40)}, Obrazky)
			frmView.DefInstance.Dispose()

			' A last picture gone from the disk is dropped when stepped onto; closing selects the first.
			File.Delete(.lsvPics.Items.Item(3).Tag.ToString)
			picIndex = 2
			frmView.DefInstance.Show()
			frmView.DefInstance.nextPic()
			frmView.DefInstance.Close()
			Assert.Equal(3, .lsvPics.Items.Count)
			Assert.Equal(0, .lsvPics.SelectedItems.Item(0).Index)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub StoredRotationIsAppliedWhenThePictureIsShown()
		With spustit()
			WritePrivateProfileString("b.gif", "RotateState", "90", Cesta & "\Test.pic")
			picIndex = .lsvPics.FindItemWithText("b.gif").Index
			frmView.DefInstance.Show()
			Assert.Equal(New Size(30, 40), frmView.DefInstance.picBox.Image.Size)
			Assert.Equal(New Size(30, 40), frmView.DefInstance.picBox.Size)

			' A picture that fits the viewer but is turned taller than it is fitted turned.
			Dim Vyska As Integer = frmView.DefInstance.Height
			frmView.DefInstance.Close()
			' The picture is Vyska + 20 wide and 20 tall, which fits the viewer. Turned, it is
			' Vyska + 20 tall, so its height is fitted to Vyska.
			Using Bmp As New Bitmap(Vyska + 20, 20)
				Bmp.Save(Path.Combine(Slozka, "pics2", "e.jpg"), Imaging.ImageFormat.Jpeg)
			End Using
			WritePrivateProfileString("e.jpg", "RotateState", "90", Cesta & "\Test.pic")
			loadDirs()
			picIndex = .lsvPics.FindItemWithText("e.jpg").Index
			frmView.DefInstance.Show()
			Assert.Equal(Vyska, frmView.DefInstance.picBox.Height)
			frmView.DefInstance.Close()
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub RecentProgramRunsWithThePictureAndIsKeptAcrossStarts()
		spustit()
		Dim Program As String = Path.Combine(Slozka, "prog dir", "prog.sh")
		Dim Vystup As String = Path.Combine(Slozka, "args.txt")
		Directory.CreateDirectory(Path.GetDirectoryName(Program))
		' The script writes its arguments to args.txt, and the folder name contains a space to
		' show the path arrives as one argument.
		File.WriteAllText(Program, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Vystup & """" & vbLf)
		Shell("chmod +x """ & Program & """", AppWinStyle.Hide, True)

		' Adds the program to the recent list; after the main window is rebuilt, it appears at
		' index 1 in both menus.
		LoadLastFiles(Program)
		frmMain.DefInstance.Close()
		frmMain.DefInstance.Show()
		With frmMain.DefInstance
			Assert.Equal(Program, .ciOpen.MenuItems.Item(1).Text)
			Assert.Equal(Program, frmView.DefInstance.ciOpen.MenuItems.Item(1).Text)
			vybrat(.lsvPics, "d.jpg")
			.ciOpen.MenuItems.Item(1).PerformClick()
			' The program runs apart from the test, so the output is polled for up to 50 × 100 ms.
			For i As Integer = 1 To 50
				If File.Exists(Vystup) Then Exit For
				Threading.Thread.Sleep(100)
			Next
			Assert.Equal(Path.Combine(Slozka, "pics2", "d.jpg") & vbLf, File.ReadAllText(Vystup))
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub CursorPictureIsUsedAsCursorAndPutBack()
		With spustit()
			File.WriteAllBytes(Path.Combine(Slozka, "pics2", "e.cur"), New Byte() {0, 0, 2, 0, 0, 0})
			loadDirs()
			vybrat(.lsvPics, "e.cur")
			Assert.True(.ciUseCur.Enabled)
			.ciUseCur.PerformClick()
			Assert.Equal(lngNewCursor, GetCursor())
			Assert.NotEqual(lngOldCursor, GetCursor())
			.ciNone.PerformClick()
			Assert.Equal(lngOldCursor, GetCursor())
			picIndex = .lsvPics.SelectedItems.Item(0).Index
			frmView.DefInstance.Show()
			Assert.Equal("e.cur", frmView.DefInstance.lblTitle.Text)
			frmView.DefInstance.backPic()
			frmView.DefInstance.nextPic()
			' A cursor file is shown with no image, and stepping away and back keeps it that way.
			Assert.Null(frmView.DefInstance.picBox.Image)
			frmView.DefInstance.Close()
			vybrat(.lsvPics, "a.jpg")
			Assert.False(.ciUseCur.Enabled)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub AssociationsAreWrittenShownAndCleared()
		Const Koren As String = "PhotoFilterSpace.setting"
		spustit()
		With frmAssoc.DefInstance
			.Show()
			.cmdVse.PerformClick()
			.cmdUse.PerformClick()
		End With
		Assert.Equal(Koren, clsNGSRegistry.QueryValue(0, ".jpeg", "", ""))
		' The stored open command quotes both the program and "%1", which is why Main strips the
		' quotes.
		Assert.Equal("""" & Application.ExecutablePath & """ ""%1""", clsNGSRegistry.QueryValue(0, Koren & "\Shell\Open\Command", "", ""))
		With frmAssoc.DefInstance
			.Show()
			' cmdVse checked all eight types, and the dialog shows them checked again when
			' reopened.
			Assert.Equal(8, .lsvAss.CheckedItems.Count)
			.cmdNic.PerformClick()
			.cmdUse.PerformClick()
		End With
		Assert.Equal("", clsNGSRegistry.QueryValue(0, ".jpeg", "", ""))
		' With every type unchecked, Use clears each extension's value and deletes the program's
		' key.
		Assert.False(clsNGSRegistry.DoesKeyExist(0, Koren))
		With frmAssoc.DefInstance
			.Show()
			.lsvAss.Items.Item(1).Checked = True
			.cmdUse.PerformClick()
		End With
		Assert.Equal(Koren, clsNGSRegistry.QueryValue(0, ".gif", "", ""))
		frmMain.DefInstance.Close()
	End Sub

	<Fact>
	Public Sub PictureFromTheCommandLineIsAddedAndShown()
		With spustit()
			File.Copy(Path.Combine(Slozka, "pics2", "d.jpg"), Path.Combine(Slozka, "f.png"))
			.openPicture(Path.Combine(Slozka, "f.png"))
			Assert.Equal("a.jpg b.gif c.bmp d.jpg f.png", nazvy(.lsvPics))
			frmView.DefInstance.Show()
			Assert.Equal("f.png", frmView.DefInstance.lblTitle.Text)
			frmView.DefInstance.Close()
			' b.gif is already listed, so picIndex points at the existing item and the count stays
			' 5.
			.openPicture(Path.Combine(Slozka, "pics1", "b.gif"))
			Assert.Equal(5, .lsvPics.Items.Count)
			Assert.Equal("b.gif", .lsvPics.Items.Item(picIndex).Text)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub AboutShowsTheAssemblyAndTheLicence()
		spustit()
		With frmVyrobil.DefInstance
			.Show()
			Assert.Equal("Petr Novak  PhotoFilterSpace  Version 1.0.0", .lblApp.Text)
			Assert.Equal("Copyright © 2003-2006 by Petr Novak", .lblCop.Text)
			.Close()
		End With
		Using Licence As New frmReport
			Licence.Show()
			Assert.Contains("freeware", Licence.txtReport.Text)
		End Using
		frmMain.DefInstance.Close()
	End Sub

End Class
