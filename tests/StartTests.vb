''' <summary>
''' Starts the program on the folder that spustit lays out and checks what the first window shows:
''' the pictures of both folders including a subfolder, full paths in Tag, item colours, column and
''' group texts from Czech.lge, and the filters of Test.fil. A second test checks that LoadLanguage
''' returns "miss" for an absent key. It also checks two profile API behaviours the program relies
''' on: a Nothing key lists a section's keys separated by nulls, and a Nothing value deletes a key,
''' with names matched regardless of case.
''' </summary>
Public Class StartTests

	<Fact>
	Public Sub StartListsThePicturesOfTheDatabaseFoldersAndItsFilters()
		With spustit()
			Assert.Equal("a.jpg b.gif c.bmp d.jpg", nazvy(.lsvPics))
			Assert.Equal(Path.Combine(Slozka, "pics1", "sub", "c.bmp"), .lsvPics.FindItemWithText("c.bmp").Tag)
			Assert.Equal(Color.Brown, .lsvPics.FindItemWithText("a.jpg").ForeColor)
			Assert.Equal(Color.Green, .lsvPics.FindItemWithText("b.gif").ForeColor)
			Assert.Equal("4 obrázků", .chdPics.Text.TrimEnd)
			Assert.Equal("Filtr", .chdFilters.Text.TrimEnd)
			Assert.Equal("Barva Misto", nazvy(.lsvFilters))
			Assert.Equal("Odpověď filtru", .gbxAnswer.Text)
			.Close()
		End With
	End Sub

	<Fact>
	Public Sub IniCallsReadKeysListASectionAndDeleteAKey()
		spustit().Close()
		Assert.Equal("Databáze", LoadLanguage("frmPopupMenu", "mnuDatabases"))
		Assert.Equal("miss", LoadLanguage("frmPopupMenu", "NoSuchKey"))

		Dim Seznam As String = New String(Chr(0), 255)
		Dim Delka As Integer = GetPrivateProfileString("A.JPG", vbNullString, "", Seznam, 255, Cesta & "\Test.pic")
		Assert.Equal("Barva" & Chr(0) & "Misto" & Chr(0), Seznam.Substring(0, Delka))

		WritePrivateProfileString("a.jpg", "barva", Nothing, Cesta & "\Test.pic")
		Assert.Equal("[a.jpg]" & vbLf & "Misto=doma" & vbLf & "[b.gif]" & vbLf & "Barva=modra" & vbLf, precist("Test.pic"))
	End Sub

End Class
