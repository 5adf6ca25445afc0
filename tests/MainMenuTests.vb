''' <summary>
''' Drives the main window's menus and dialogs on the fresh folder that spustit lays out, then
''' checks both the controls and the files they write: the settings .ini, a language file, and the
''' database's .dir, .fil and .pic files. Dialogs are either shown modelessly and pressed through
''' their buttons, or answered by odpovedet, which queues one text for each next modal dialog.
''' Global state such as useFrmData, Mask, Soubor and a carries choices between forms, so tests set
''' it before a dialog and reset it after. Each test ends by closing the main window, so the next
''' spustit builds a new one.
''' </summary>
Public Class MainMenuTests

	<Fact>
	Public Sub UseLanguageChangesTheTextsAndKeepsTheSetting()
		spustit()
		zapsat("English.lge", "[Info]", "ContactEmail=author@mail.example", "[frmMain]", "gbxAnswer.Text=Answer")
		' 1 makes frmDatabaze list languages; it is reset afterwards so later openings list
		' databases.
		useFrmData = 1
		With frmDatabaze.DefInstance
			.Show()
			.lstDatabaze.SelectedItem = "English"
			Assert.True(.Image1.Visible)
			Assert.False(.Image2.Visible)
			.cmdUse.PerformClick()
		End With
		useFrmData = 0
		Assert.Equal("Answer", frmMain.DefInstance.gbxAnswer.Text)
		Assert.Contains("Language=English", precist("PhotoFilterSpace.ini"))
		frmMain.DefInstance.Close()
	End Sub

	<Fact>
	Public Sub NewLanguageCopiesTheCurrentOneAndAsksAgainForAnExistingName()
		spustit()
		useFrmData = 1
		With frmDatabaze.DefInstance
			.Show()
			' "Czech" already exists, so the message that follows takes the empty answer and the
			' repeated prompt takes "English".
			odpovedet("Czech", "", "English")
			.cmdNew.PerformClick()
			Assert.True(.lstDatabaze.Items.Contains("English"))
			.Close()
		End With
		useFrmData = 0
		Dim Jazyk As String = precist("English.lge")
		' The new file starts with an [Info] section of "?" placeholders, followed by the current
		' language's texts.
		Assert.StartsWith("[Info]" & vbLf & "Language=English" & vbLf & "MadeBy=?" & vbLf & "ContactEmail=?" & vbLf, Jazyk)
		Assert.Contains("mnuDatabases=Databáze", Jazyk)
		frmMain.DefInstance.Close()
	End Sub

	<Fact>
	Public Sub NewDatabaseBecomesTheCurrentOneButNotUnderAnExistingName()
		With spustit()
			zapsat("Druha.fil", "[Datum]")
			' "Druha" clashes with the Druha.fil just written, so Soubor stays "Test"; "" closes
			' the message.
			odpovedet("Druha", "")
			.miNew.PerformClick()
			Assert.Equal("Test", Soubor)
			odpovedet("Nova", "")
			.miNew.PerformClick()
			Assert.Equal("Nova", Soubor)
			Assert.Contains("Database=Nova", precist("PhotoFilterSpace.ini"))
			Assert.Equal(0, .lsvFilters.Items.Count)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub DeleteDatabaseRemovesItsFiles()
		spustit()
		zapsat("Druha.dir", Slozka)
		zapsat("Druha.fil", "[Datum]")
		zapsat("Druha.pic", "[a.jpg]")
		useFrmData = 0
		With frmDatabaze.DefInstance
			.Show()
			.lstDatabaze.SelectedItem = "Druha"
			odpovedet("")
			.cmdDel.PerformClick()
			Assert.Equal(New Object() {"Test"}, .lstDatabaze.Items.Cast(Of Object).ToArray)
			.Close()
		End With
		Assert.Empty(Directory.GetFiles(Slozka, "Druha.*"))
		frmMain.DefInstance.Close()
	End Sub

	<Fact>
	Public Sub LoadDatabaseListsItsFiltersAndPictures()
		spustit()
		zapsat("Druha.dir", Path.Combine(Slozka, "pics2"))
		zapsat("Druha.fil", "[Datum]", "2006")
		useFrmData = 0
		With frmDatabaze.DefInstance
			.Show()
			Assert.Equal(New Object() {"Druha", "Test"}, .lstDatabaze.Items.Cast(Of Object).OrderBy(Function(x) x).ToArray)
			.lstDatabaze.SelectedItem = "Druha"
			.cmdOK.PerformClick()
		End With
		' cmdOK only makes the database current; the reload is called the way miLoad_Click does
		' after the dialog.
		frmMain.DefInstance.loadDatabase()
		Assert.Equal("Datum", nazvy(frmMain.DefInstance.lsvFilters))
		Assert.Equal("d.jpg", nazvy(frmMain.DefInstance.lsvPics))
		Assert.Contains("Database=Druha", precist("PhotoFilterSpace.ini"))
		frmMain.DefInstance.Close()
	End Sub

	<Fact>
	Public Sub UseFoldersWritesTheDirFileAndScansThem()
		spustit()
		With frmDir.DefInstance
			.Show()
			' Test.dir lists two folders; after the first is removed, Use writes only the second.
			Assert.Equal(2, .cboDirs.Items.Count)
			.cboDirs.Items.RemoveAt(0)
			.cmdUse.PerformClick()
		End With
		' -333 is the value miModifyDirs_Click waits for before reloading folders.
		Assert.Equal(-333, CInt(a))
		loadDirs()
		Assert.Equal(Path.Combine(Slozka, "pics2") & vbLf, precist("Test.dir"))
		Assert.Equal("d.jpg", nazvy(frmMain.DefInstance.lsvPics))
		frmMain.DefInstance.Close()
	End Sub

	<Fact>
	Public Sub PictureSetsListAllMaskedOrNewPictures()
		With spustit()
			.miNews.PerformClick()
			Assert.Equal("c.bmp d.jpg", nazvy(.lsvPics))
			Assert.True(.ciNews.Checked)
			Assert.False(.miAll.Checked)
			' The mask ignores case: "*.GIF" finds b.gif.
			Mask = "*.GIF"
			loadPics()
			Assert.Equal("b.gif", nazvy(.lsvPics))
			.ciAll.PerformClick()
			Assert.Equal("a.jpg b.gif c.bmp d.jpg", nazvy(.lsvPics))
			Assert.True(.miAll.Checked)
			Assert.False(.miNews.Checked)

			' A mask over more pictures than a Short counts.
			.lsvPicsMem.Items.AddRange(Enumerable.Range(0, 32768).Select(Function(i) New ListViewItem("p" & i & ".jpg")).ToArray())
			Mask = "*.GIF"
			loadPics()
			Assert.Equal("b.gif", nazvy(.lsvPics))
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub FiltersAreAddedRenamedAndDeletedInFilAndPic()
		With spustit()
			Assert.True(checkItemFilterExist("barva"))
			.addFilter("Datum")
			Assert.Equal("Barva Datum Misto", nazvy(.lsvFilters))
			vybrat(.lsvFilters, "Barva")
			.renameFilter("Odstin")
			' The new filter sits at the end of the file, and the rename keeps the renamed
			' filter's answers and keys.
			Assert.Equal("[Odstin]" & vbLf & "cervena" & vbLf & "modra" & vbLf & "[Misto]" & vbLf & "doma" & vbLf & "[Datum]" & vbLf, precist("Test.fil"))
			Assert.Equal("[a.jpg]" & vbLf & "Odstin=cervena" & vbLf & "Misto=doma" & vbLf & "[b.gif]" & vbLf & "Odstin=modra" & vbLf, precist("Test.pic"))
			vybrat(.lsvFilters, "Misto")
			.deleteFilter()
			Assert.Equal("Datum Odstin", nazvy(.lsvFilters))
			Assert.Equal("[Odstin]" & vbLf & "cervena" & vbLf & "modra" & vbLf & "[Datum]" & vbLf, precist("Test.fil"))
			Assert.DoesNotContain("Misto", precist("Test.pic"))
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub SetStoresTheAnswersOfTheSelectedPicture()
		With spustit()
			vybrat(.lsvPics, "a.jpg")
			Assert.True(.imgView.Visible)
			Assert.Equal("cervena", .lsvFilters.Items.Item(0).SubItems.Item(1).Text)
			vybrat(.lsvFilters, "Barva")
			' The combo lists an empty answer first, then the filter's answers in file order.
			Assert.Equal(New Object() {"", "cervena", "modra"}, .cboFilter.Items.Cast(Of Object).ToArray)
			.lsvFilters.Items.Item(0).SubItems.Item(1).Text = "modra"
			' An emptied answer removes the Misto key from a.jpg's section.
			.lsvFilters.Items.Item(1).SubItems.Item(1).Text = ""
			.miNastavit.PerformClick()
			Assert.Equal("[a.jpg]" & vbLf & "Barva=modra" & vbLf & "[b.gif]" & vbLf & "Barva=modra" & vbLf, precist("Test.pic"))
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub TypedAnswerJoinsTheFilterAnswers()
		With spustit()
			vybrat(.lsvFilters, "Misto")
			.cboFilter.Focus()
			.cboFilter.Text = "venku"
			.lsvPics.Focus()
			' Moving focus raises the combo's Leave; DoEvents lets it run before the answers are
			' reloaded.
			Application.DoEvents()
			clickItemFilter(1)
			Assert.Equal(New Object() {"", "venku", "doma"}, .cboFilter.Items.Cast(Of Object).ToArray)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub FilterListsPicturesMatchingEveryAnswer()
		With spustit()
			' The uppercase answer still matches, and the empty one places no condition.
			.lsvFilters.Items.Item(0).SubItems.Item(1).Text = "CERVENA"
			.lsvFilters.Items.Item(1).SubItems.Item(1).Text = ""
			.miFiltrovat.PerformClick()
			Assert.Equal("a.jpg", nazvy(.lsvPics))
			Assert.False(.miAll.Checked)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub TipsAreToggledAndKept()
		With spustit()
			.miTips.PerformClick()
			Assert.True(Tips)
			Assert.True(.miTips.Checked)
			Assert.Contains("Tips=1", precist("PhotoFilterSpace.ini"))
			.miTips.PerformClick()
			Assert.False(Tips)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub EndClosesTheProgramAndPutsTheCursorBack()
		Dim Okno As frmMain = spustit()
		UseCursor(Cesta & "\pics1\sub\c.bmp")
		Assert.NotEqual(lngOldCursor, GetCursor())
		Okno.miEnd.PerformClick()
		Assert.True(Okno.IsDisposed)
		Assert.Equal(lngOldCursor, GetCursor())
	End Sub

End Class
