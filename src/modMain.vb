' Holds the shared state, Win32 declarations and helpers behind a picture browser with
' answer-based filters. loadDirs reads the folders listed in the .dir file and has FindFiles and
' getDirs fill lsvPicsMem with every picture found. loadPics then copies into lsvPics the entries
' that match Mask and the filter answers stored in the .pic file. modifyPIC and modifyFIL rewrite
' the .pic and .fil files through a temporary .w copy. checkDatabases must set Jazyk and Soubor
' before the file-based routines run. The module-wide a, h, strin and INIstrin serve as scratch
' values for many routines, and file numbers 1 and 2 are reused, so these calls must not overlap.
Option Strict Off
Option Explicit On

Module modMain
	
	' ----------------------------------------------
	' ********* deklarace API fci funkce **********
	' ----------------------------------------------
	Public Declare Function DestroyIcon Lib "user32"  (ByVal hIcon As Integer) As Integer
	Public Declare Function DrawIconEx Lib "user32"  (ByVal hdc As Integer, ByVal xLeft As Integer, ByVal yTop As Integer, ByVal hIcon As Integer, ByVal cxWidth As Integer, ByVal cyWidth As Integer, ByVal istepIfAniCur As Integer, ByVal hbrFlickerFreeDraw As Integer, ByVal diFlags As Integer) As Integer
	Public Declare Function ExtractIconEx Lib "shell32.dll"  Alias "ExtractIconExA"(ByVal lpszFile As String, ByVal nIconIndex As Integer, ByRef phiconLarge As Integer, ByRef phiconSmall As Integer, ByVal nIcons As Integer) As Integer
	Public Const vbItems As Short = 9
	Public Const qYesNo As Short = 10
	''' <summary>
	''' DI_NORMAL is DI_MASK combined with DI_IMAGE (1 Or 2 = 3).
	''' </summary>
	Public Const DI_MASK As Short = &H1s
	Public Const DI_IMAGE As Short = &H2s
	Public Const DI_NORMAL As Short = &H3s
	Public Const DI_COMPAT As Short = &H4s
	Public Const DI_DEFAULTSIZE As Short = &H8s
	''' <summary>
	''' The private Integer-returning alias is the one StartCursor and UseCursor pass to
	''' SetSystemCursor; the IntPtr form of the same export is public for other callers.
	''' </summary>
	Private Declare Function LoadCursorFromFile Lib "user32"  Alias "LoadCursorFromFileA"(ByVal lpFileName As String) As Integer
    Public Declare Function LoadCursorFromFilePtr Lib "user32"  Alias "LoadCursorFromFileA"(ByVal lpFileName As String) As IntPtr
	Private Declare Function SetSystemCursor Lib "user32" (ByVal hCur As Integer, ByVal id As Integer) As Integer
	Private Const OCR_NORMAL As Short = 32512 ' šipka
	Private Const OCR_APPSTARTING As Short = 32650 ' šipka, přesýpací hodiny
	Private Const OCR_WAIT As Short = 32514 ' přesýpací hodiny
    Public Declare Ansi Function GetCursor Lib "user32" () As Integer
    Public Declare Function CopyIcon Lib "user32" (ByVal hCur As Integer) As Integer
    ''' <summary>
    ''' RestoreCursor acts only when both handles are nonzero, so a restore happens only after
    ''' StartCursor has copied a cursor and some cursor has been loaded.
    ''' </summary>
    Public lngOldCursor As Integer
    Public lngNewCursor As Integer
	Declare Ansi Function GetTempPath Lib "kernel32"  Alias "GetTempPathA"(ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
	Declare Ansi Function GetWindowsDirectory Lib "kernel32"  Alias "GetWindowsDirectoryA"(ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
	Declare Ansi Function GetDriveType Lib "kernel32"  Alias "GetDriveTypeA"(ByVal nDrive As String) As Integer
    Private Const DRIVE_REMOVABLE As Short = 2 ' floppy disk or other type of removable drive
    Private Const DRIVE_FIXED As Short = 3 ' disk cannot be removed from the drive
    Private Const DRIVE_REMOTE As Short = 4 ' disk is a remote network drive
    Private Const DRIVE_CDROM As Short = 5 ' drive is a CD-ROM drive
    Private Const DRIVE_RAMDISK As Short = 6 ' drive is a RAM disk
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2
	Declare Function InitCommonControls Lib "comctl32.dll" () As Integer
	Declare Function ShellExecute Lib "shell32.dll"  Alias "ShellExecuteA"(ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
	
	' uloženi teplate
	
	Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	''' <summary>
	''' The profile calls read and write INI-style files: language .lge files, per-picture .pic
	''' answers and the settings file at iniCesta. Reads pass a 255-character buffer of Chr(0) and
	''' keep Left(buffer, returned count), because the return value is the number of characters
	''' copied.
	''' </summary>
	Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, ByVal lpFileName As String) As Integer
	Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
	
	' ----------------------------------------------
	' ********* HLAVNI module        **************
	' ----------------------------------------------
	
    Public Dotaz As tpDotaz
    ''' <summary>
    ''' When True, the next in-memory pass of loadPics keeps only pictures with no keys in the .pic
    ''' file, and that pass sets it back to False.
    ''' </summary>
    Public miNewsTag As Boolean
    Public Tips As Boolean
    Public miEncyklopedieTag As String
	''' <summary>
	''' Used as the loop counter by every check* helper, loadPics and getPathFrom, and read as a
	''' flag by FullScreen (0 versus other) and loadDirs (-333), so calling any of those helpers
	''' overwrites it.
	''' </summary>
	Public a As Integer
	''' <summary>
	''' Set to 1 by checkDatabases while the language is chosen and to 0 for the database;
	''' changeLanguage picks the frmDatabaze captions by it.
	''' </summary>
	Public useFrmData As Short
	Public picIndex As Integer
	''' <summary>
	''' Holds the character count returned by the most recent profile read.
	''' </summary>
	Public h As Integer
    Public strin As String
    ''' <summary>
    ''' Folder that holds the database files, the .lge files and cur.ani; every path here is built
    ''' as Cesta &amp; "\" &amp; name.
    ''' </summary>
    Public Cesta As String
    ''' <summary>
    ''' Base name of the current database; the .dir, .pic and .fil files all share it.
    ''' </summary>
    Public Soubor As String
    Public Jazyk As String
    ''' <summary>
    ''' A Like pattern, compared in lower case against picture names in loadPics.
    ''' </summary>
    Public Mask As String
	Public INIstrin As String
	Public mainCaption As String
	''' <summary>
	''' Path of the settings file, whose [Setting] section holds Language, Database and Prog1 to
	''' Prog5.
	''' </summary>
	Public iniCesta As String
    Public NR As String
    ''' <summary>
    ''' Index 0 is never filled by LoadLastFiles; entries 1 and up hold quoted program paths.
    ''' </summary>
    Public runProgs() As String

    Public Structure tpDotaz
        Public Button1 As String
        Public Button2 As String
        Public Button3 As String
        Public Button4 As String
        Public Info As String
        Public Answer As String
    End Structure
	
	''' <summary>
	''' Cuts the text at the first Chr(0), so "abc" &amp; Chr(0) &amp; "x" gives "abc". Because the
	''' argument is ByRef, the caller's variable is shortened too.
	''' </summary>
	Public Function StripNulls(ByRef OriginalStr As String) As String
		
		If InStr(OriginalStr, Chr(0)) > 0 Then
			OriginalStr = Left(OriginalStr, InStr(OriginalStr, Chr(0)) - 1)
		End If
		StripNulls = OriginalStr
	End Function

	''' <summary>
	''' Drops each of / * \ ! ? : " &gt; &lt; from the name, so "a:b?.jpg" becomes "ab.jpg". The
	''' original string comes back unchanged when none of these characters is present, and a name
	''' made only of them gives an empty result.
	''' </summary>
	Public Function FixName(ByRef Name As String) As String
		
		Dim i As Short
		Dim ex As Boolean
		Dim Str As String
		For i = 1 To Len(Name)
			If Mid(Name, i, 1) = "/" Or Mid(Name, i, 1) = "*" Or Mid(Name, i, 1) = "\" Or Mid(Name, i, 1) = "!" Or Mid(Name, i, 1) = "?" Or Mid(Name, i, 1) = ":" Or Mid(Name, i, 1) = Chr(34) Or Mid(Name, i, 1) = ">" Or Mid(Name, i, 1) = "<" Then
				ex = True
			Else
				Str = Str & Mid(Name, i, 1)
			End If
		Next i
		
		If ex = True Then
			FixName = Str
		Else
			FixName = Name
		End If
		
	End Function

    ''' <summary>
    ''' Returns the text after the last backslash: "C:\a\b.jpg" gives "b.jpg", a path without a
    ''' backslash comes back whole, and a trailing backslash gives an empty string. An empty input
    ''' returns Nothing.
    ''' </summary>
    Public Function getNameFrom(ByRef filePath As String) As String

        Dim subs() As String
        If filePath = "" Then Exit Function
        subs = Split(filePath, "\")
        getNameFrom = subs(UBound(subs))
    End Function

    ''' <summary>
    ''' This helper and the seven after it do a linear, case-insensitive scan of one list by item
    ''' text. The *Exist forms return False when nothing matches, and the *Index forms return the
    ''' first matching index or -1.
    ''' </summary>
    Public Function checkPicItemExist(ByRef Tex As String) As Boolean

		For a = 0 To frmMain.DefInstance.lsvPics.Items.Count - 1
			If LCase(Tex) = LCase(frmMain.DefInstance.lsvPics.Items.Item(a).Text) Then
				checkPicItemExist = True
				Exit For
			End If
		Next 
		
	End Function

	Public Function checkPicItemIndex(ByRef Tex As String) As Integer
		
		checkPicItemIndex = -1
		For a = 0 To frmMain.DefInstance.lsvPics.Items.Count - 1
			If LCase(Tex) = LCase(frmMain.DefInstance.lsvPics.Items.Item(a).Text) Then
				checkPicItemIndex = a
				Exit For
			End If
		Next 
		
	End Function

	Public Function checkItemMemIndex(ByRef Tex As String) As Integer
		
		checkItemMemIndex = -1
		For a = 0 To frmMain.DefInstance.lsvPicsMem.Items.Count - 1
			If LCase(Tex) = LCase(frmMain.DefInstance.lsvPicsMem.Items.Item(a).Text) Then
				checkItemMemIndex = a
				Exit For
			End If
		Next 
		
	End Function

	Public Function checkItemMemExist(ByRef Tex As String) As Boolean
		For a = 0 To frmMain.DefInstance.lsvPicsMem.Items.Count - 1
			If LCase(Tex) = LCase(frmMain.DefInstance.lsvPicsMem.Items.Item(a).Text) Then
				checkItemMemExist = True
				Exit For
			End If
		Next 
	End Function

	Public Function checkItemFilterExist(ByRef Tex As String) As Boolean
		
		For a = 0 To frmMain.DefInstance.lsvFilters.Items.Count - 1
			If LCase(Tex) = LCase(frmMain.DefInstance.lsvFilters.Items.Item(a).Text) Then
				checkItemFilterExist = True
				Exit For
			End If
		Next 
		
	End Function

	''' <summary>
	''' Returns Short, so the index is narrowed from the Integer counter a.
	''' </summary>
	Public Function checkItemFilterIndex(ByRef Tex As String) As Short
		
		checkItemFilterIndex = -1
		For a = 0 To frmMain.DefInstance.lsvFilters.Items.Count - 1
			If LCase(Tex) = LCase(frmMain.DefInstance.lsvFilters.Items.Item(a).Text) Then
				checkItemFilterIndex = a
				Exit For
			End If
		Next 
		
	End Function

    Public Function checkFilterExist(ByRef Tex As String) As Boolean

        For a = 0 To frmMain.DefInstance.cboFilter.Items.Count - 1
            ' Combo items are compared through ToString, because the combo holds plain objects
            ' rather than ListViewItems.
            If LCase(Tex) = LCase(frmMain.DefInstance.cboFilter.Items(a).ToString) Then
                checkFilterExist = True
                Exit For
            End If
        Next

    End Function

    Public Function checkFilterIndex(ByRef Tex As String) As Short

        checkFilterIndex = -1
        For a = 0 To frmMain.DefInstance.cboFilter.Items.Count - 1
            If LCase(Tex) = LCase(frmMain.DefInstance.cboFilter.Items(a).ToString) Then
                checkFilterIndex = a
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Fills lsvPics from lsvPicsMem in one of two ways. With Vybrat set and the .pic file present,
    ''' a picture passes only if its section exists, its name matches Mask, and every filter with a
    ''' nonempty answer holds the same value, ignoring case. Otherwise each memory entry matching
    ''' Mask is taken, limited to pictures without .pic keys when miNewsTag is set.
    ''' </summary>
    Public Sub loadPics(Optional ByVal Vybrat As Boolean = False)

        Dim iFilCo As Short
        Dim Tak As Boolean
        Dim D As String
        Dim Nic As String
        Dim Typ As String

        D = Cesta & "\" & Soubor & ".pic"
        With frmMain.DefInstance
            ' DoEvents lets the wait cursor appear before the list is cleared and rebuilt.
            .Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            .lsvPics.Items.Clear()

            If Vybrat And IsFile(D) Then


                ' File number 1 stays open for the whole loop, so nothing called inside it may
                ' open number 1 as well.
                FileOpen(1, D, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                Do Until EOF(1)
                    strin = LineInput(1)


                    If Left(strin, 1) = "[" Then
                        ' Mid from position 2 with length Len-2 drops both brackets: "[cat.jpg]"
                        ' gives "cat.jpg". A header that does not end in "]" loses its last real
                        ' character instead.
                        Nic = Mid(strin, 2, Len(strin) - 2)

                        ' a now holds the lsvPicsMem index of this section's picture, or -1 when
                        ' that picture was not found on disk.
                        a = checkItemMemIndex(Nic)
                        If (a <> -1) And (LCase(Nic) Like LCase(Mask)) Then ' filtry

                            Tak = True
                            For iFilCo = 0 To .lsvFilters.Items.Count - 1
                                ' Filters whose answer column is empty place no condition on the
                                ' picture.
                                If Not .lsvFilters.Items.Item(iFilCo).SubItems.Item(1).Text = "" Then

                                    INIstrin = New String(Chr(0), 255)
                                    ' Example: the filter "Color" has the answer "Red". If the
                                    ' section holds Color=red, the lower-case comparison passes;
                                    ' if the key is missing, the empty default differs, so Tak
                                    ' becomes False and the picture is left out.
                                    h = GetPrivateProfileString(Nic, .lsvFilters.Items.Item(iFilCo).Text, "", INIstrin, 255, D)
                                    INIstrin = Left(INIstrin, h)
                                    If LCase(INIstrin) <> LCase(.lsvFilters.Items.Item(iFilCo).SubItems.Item(1).Text) Then Tak = False
                                End If
                            Next
                            ' The Tag copied from the memory list carries the full file path.
                            If Tak = True Then .lsvPics.Items.Add(.lsvPicsMem.Items.Item(a).Text).Tag = .lsvPicsMem.Items.Item(a).Tag
                        End If
                    End If

                Loop

                FileClose(1)
                .miNews.Checked = False
                .ciNews.Checked = False
                .miAll.Checked = False
                .ciAll.Checked = False
                .miMask.Checked = False
                .ciMask.Checked = False


                ' When no section passes, the All items are checked and loadPics runs again
                ' without Vybrat, so the list falls back to every picture matching Mask.
                If .lsvPics.Items.Count = 0 Then
                    MsgBox(LoadLanguage("Others", "NonePic"), MsgBoxStyle.Information, .Text)

                    .miAll.Checked = True
                    .ciAll.Checked = True

                    loadPics()
                End If

            Else 'v hlavni memory

                For a = 0 To .lsvPicsMem.Items.Count - 1

                    If LCase(.lsvPicsMem.Items.Item(a).Text) Like LCase(Mask) Then
                        If miNewsTag = True Then
                            strin = New String(Chr(0), 255)
                            ' A Nothing key makes the API return all key names in the section, so
                            ' h <= 0 means the picture has no stored answers.
                            h = GetPrivateProfileString(.lsvPicsMem.Items.Item(a).Text, vbNullString, "", strin, 255, D)
                            If h <= 0 Then .lsvPics.Items.Add(.lsvPicsMem.Items.Item(a).Text).Tag = .lsvPicsMem.Items.Item(a).Tag
                        Else
                            .miNews.Checked = False
                            .lsvPics.Items.Add(.lsvPicsMem.Items.Item(a).Text).Tag = .lsvPicsMem.Items.Item(a).Tag
                        End If
                    End If
                Next
                ' Resetting the flag here limits the new-pictures view to this one load.
                miNewsTag = False
            End If

            For a = 0 To .lsvPics.Items.Count - 1
                ' Only the last three characters decide the colour, so "x.jpeg" yields "peg" and
                ' is coloured like .jpg; unknown types stay black.
                Typ = LCase(Microsoft.VisualBasic.Right(.lsvPics.Items.Item(a).Text, 3))
                If Typ = "jpg" Then
                    .lsvPics.Items.Item(a).ForeColor = Color.Brown
                Else
                    If Typ = "peg" Then
                        .lsvPics.Items.Item(a).ForeColor = Color.Brown
                    Else
                        If Typ = "gif" Then
                            .lsvPics.Items.Item(a).ForeColor = Color.Green
                        Else
                            If Typ = "bmp" Then
                                .lsvPics.Items.Item(a).ForeColor = Color.Blue
                            Else
                                If Typ = "dib" Then
                                    .lsvPics.Items.Item(a).ForeColor = Color.Gray
                                Else
                                    If Typ = "wmf" Then
                                        .lsvPics.Items.Item(a).ForeColor = Color.Violet
                                    Else
                                        If Typ = "emf" Then
                                            .lsvPics.Items.Item(a).ForeColor = Color.Azure
                                        Else
                                            If Typ = "ico" Then
                                                .lsvPics.Items.Item(a).ForeColor = Color.YellowGreen
                                            Else
                                                If Typ = "ani" Then
                                                    .lsvPics.Items.Item(a).ForeColor = Color.Turquoise
                                                Else
                                                    If Typ = "cur" Then
                                                        .lsvPics.Items.Item(a).ForeColor = Color.Orange
                                                    Else
                                                        .lsvPics.Items.Item(a).ForeColor = Color.Black
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next a
            .Cursor = System.Windows.Forms.Cursors.Default


            ' Example: 1234 items give "1,234 " followed by the localized word. The last five
            ' characters of the previous header text are carried over unchanged.
            .chdPics.Text = Format(.lsvPics.Items.Count, "#,###0 ") & LoadLanguage("Others", "Pics") & "   " & Microsoft.VisualBasic.Right(.chdPics.Text, 5)
            ' An empty result hides the viewer image; otherwise the first picture is selected.
            If .lsvPics.Items.Count = 0 Then
                .imgView.Visible = False
                .imgView.Cursor = System.Windows.Forms.Cursors.Default
            Else
                .lsvPics.Items.Item(0).Selected = True
            End If
        End With
    End Sub

	''' <summary>
	''' Scans back from the second-to-last character for a backslash and keeps everything up to and
	''' including it: "C:\a\b.jpg" gives "C:\a\". Without a backslash the result is Nothing. The
	''' scan reuses the module-wide a.
	''' </summary>
	Public Function getPathFrom(ByRef filePath As String) As String
		
		If filePath = "" Then Exit Function
		
		For a = 1 To Len(filePath) - 1
			If Mid(filePath, Len(filePath) - a, 1) = "\" Then
				getPathFrom = Left(filePath, Len(filePath) - a)
				Exit For
			End If
		Next 

    End Function

    ''' <summary>
    ''' Worked through: when a is 0, the first toggle and the later branch cancel out, so the
    ''' current mode is applied again. Any other value switches mode, from windowed to full screen
    ''' or back.
    ''' </summary>
    Public Sub FullScreen()

        With frmView.DefInstance
            If a = 0 Then .ciFullScreen.Checked = Not (.ciFullScreen.Checked)
            .picBox.Visible = False
            If Not .ciFullScreen.Checked Then
                .Left = 0
                .Top = 0
                .Width = Screen.PrimaryScreen.Bounds.Width
                .Height = Screen.PrimaryScreen.Bounds.Height
                .ciFullScreen.Checked = True
            Else

                ' The windowed viewer sits inside frmMain: with frmMain at Left 100, Width 800 it
                ' gets Left 133, Width 733, leaving 33 pixels left and 34 right; the vertical
                ' layout is the same.
                .Left = frmMain.DefInstance.Left + 33
                .Width = frmMain.DefInstance.Width - 67
                .Top = frmMain.DefInstance.Top + 33
                .Height = frmMain.DefInstance.Height - 67
                .ciFullScreen.Checked = False
            End If
            ' The title is kept 7 pixels from the left and bottom edges, 13 pixels narrower than
            ' the form.
            .lblTitle.Left = 7
            .lblTitle.Width = .Width - 13
            .lblTitle.Top = .Height - 7 - .lblTitle.Height
            ' Runs after the new bounds and label layout are set.
            .showViewPicture()
        End With


    End Sub

    ''' <summary>
    ''' Rewrites the .pic file line by line. With Co 1, a line whose text between its first and last
    ''' characters equals oldName, ignoring case, is replaced by "[newName]", or left out when
    ''' newName is empty; only that header line changes, and the lines after it are still copied.
    ''' With Co 2, each "oldName=value" line is renamed the same way, or dropped.
    ''' </summary>
    Public Sub modifyPIC(ByVal oldName As String, ByVal newName As String, ByVal Co As Integer)

        'Co 1 .. Obrázky
        'Co 2 .. Filtry

        Dim Zdroj As String
        Dim Cil As String

        Zdroj = Cesta & "\" & Soubor & ".pic"
        Cil = Cesta & "\" & Soubor & ".w"

        ' The comparison is case-sensitive, so renaming "Cat" to "cat" still rewrites the file.
        If newName = oldName Then Exit Sub
        If Not IsFile(Zdroj) Then Exit Sub

        ' The stale .w is removed and the source is copied to it, because opening the source for
        ' Output truncates it. Until the loop ends, the .w copy is the only full content.
        KillFile(Cil)

        FileCopy(Zdroj, Cil)
        FileOpen(1, Cil, OpenMode.Input)
        FileOpen(2, Zdroj, OpenMode.Output)
        Do Until EOF(1)
            strin = LineInput(1)
            If Co = 1 AndAlso Len(strin) >= 2 AndAlso LCase(Mid(strin, 2, Len(strin) - 2)) = LCase(oldName) Then
                If newName <> "" Then PrintLine(2, "[" & newName & "]")
            ElseIf Co = 2 And LCase(strin) Like LCase(oldName & "=*") Then
                ' Keeps everything from the "=" on: for "color=Red" with newName "Tint", Len 9
                ' minus InStr 6 plus 1 = 4 characters, "=Red", giving "Tint=Red".
                If newName <> "" Then PrintLine(2, newName & Microsoft.VisualBasic.Right(strin, Len(strin) - InStr(1, strin, "=") + 1))
            Else
                PrintLine(2, strin)
            End If
        Loop
        FileClose(2)
        FileClose(1)
        Kill(Cil)
    End Sub

    ''' <summary>
    ''' Rewrites the .fil file the same way. Co 1 renames the header [oldName], and an empty newName
    ''' drops its section, header and answers. Co 2 adds newName as an answer under [oldName].
    ''' </summary>
    Public Sub modifyFIL(ByVal oldName As String, ByVal newName As String, ByVal Co As Integer)

        Dim Zdroj As String
        Dim Cil As String
        Dim Vynechat As Boolean

        ' Uses the same .w temporary name as modifyPIC, so the two must not run at once.
        Zdroj = Cesta & "\" & Soubor & ".fil"
        Cil = Cesta & "\" & Soubor & ".w"
        If Not IsFile(Zdroj) Then Exit Sub

        KillFile(Cil)

        FileCopy(Zdroj, Cil)
        FileOpen(1, Cil, OpenMode.Input)
        FileOpen(2, Zdroj, OpenMode.Output)
        Do Until EOF(1)
            strin = LineInput(1)
            ' Any header ends a skipped section, so dropping [oldName] removes only the lines up
            ' to the next header.
            If Left(strin, 1) = "[" Then Vynechat = False
            ' Unlike modifyPIC, the header match here is exact and case-sensitive, and equal names
            ' are not rejected.
            If strin = "[" & oldName & "]" Then
                If Co = 2 Then
                    PrintLine(2, strin)
                    ' The new answer is written directly under the header, ahead of the existing
                    ' answers; if no [oldName] header exists, nothing is added.
                    PrintLine(2, newName)
                ElseIf newName <> "" Then
                    PrintLine(2, "[" & newName & "]")
                Else
                    Vynechat = True
                End If
            ElseIf Not Vynechat Then
                PrintLine(2, strin)
            End If
        Loop
        FileClose(2)
        FileClose(1)
        Kill(Cil)
    End Sub

    ''' <summary>
    ''' Reads key Objekt from section Prvek of Cesta\Jazyk.lge. A missing key or file yields the
    ''' text "miss", so untranslated controls show that word. The value is limited by the
    ''' 255-character buffer.
    ''' </summary>
    Public Function LoadLanguage(ByRef Prvek As String, ByRef Objekt As String) As String

        '----------------------------------------------
        ' načte informace od používaném jazyku
        '----------------------------------------------

        On Error Resume Next

        Dim i As Integer
        Dim Ret As String
        Dim Ini As String

        Ret = New String(Chr(0), 255)
        i = 255
        Ini = Cesta & "\" & Jazyk & ".lge"

        ' i passes the buffer size in and gets back the count of characters copied, which Left
        ' then uses to trim the nulls.
        i = GetPrivateProfileString(Prvek, Objekt, "miss", Ret, i, Ini)
        Ret = Left(Ret, i)

        LoadLanguage = Ret
    End Function

    ''' <summary>
    ''' Prvek names both the form to update and the first .lge section read. It is ByRef, so the
    ''' frmMain branch's reassignment changes a variable the caller passed. A name that matches no
    ''' Case changes nothing.
    ''' </summary>
    Public Sub changeLanguage(ByRef Prvek As String)

        'prvek určuje Form kde se má změnit jazyk
        '=======================================

        Select Case Prvek
            Case "frmMain"
                With frmMain.DefInstance
                    .gbxAnswer.Text = LoadLanguage(Prvek, "gbxAnswer.Text")
                    ' As in loadPics, the last five characters of the current header text are kept
                    ' after the localized label.
                    .chdFilters.Text = LoadLanguage(Prvek, "ColumnHeader") & "   " & Microsoft.VisualBasic.Right(.chdFilters.Text, 5)
                    .chdAnswers.Text = LoadLanguage("Others", "Answer")
                    .chdPics.Text = Format(.lsvPics.Items.Count, "#,###0 ") & LoadLanguage("Others", "Pics") & "   " & Microsoft.VisualBasic.Right(.chdPics.Text, 5)
                    .miNastavit.Text = LoadLanguage(Prvek, "cmdNastavit.Tip")
                    .miFiltrovat.Text = LoadLanguage(Prvek, "cmdProbrat.Tip")
                    .miNew.Text = LoadLanguage(Prvek, "cmdNovy")
                    .miLoad.Text = LoadLanguage(Prvek, "cmdNacist")
                    ' From here the frmMain menu texts come from the [frmPopupMenu] section.
                    Prvek = "frmPopupMenu"
                    .mnuHelp.Text = LoadLanguage(Prvek, "mnuHelp")
                    .miTips.Text = LoadLanguage(Prvek, "miTips")
                    .miAbout.Text = LoadLanguage(Prvek, "miAbout")
                    .ciNone.Text = LoadLanguage(Prvek, "ciNone")
                    .miAdd.Text = LoadLanguage(Prvek, "AddFilter")
                    .miAll.Text = LoadLanguage(Prvek, "AllPic")
                    .miDel.Text = LoadLanguage(Prvek, "DelFilter")
                    .miMask.Text = LoadLanguage(Prvek, "Mask")
                    .miModifyDirs.Text = LoadLanguage(Prvek, "ModifyDirs")
                    .miRename.Text = LoadLanguage(Prvek, "RenameFilter")
                    .miNews.Text = LoadLanguage(Prvek, "NewFilters")
                    .ciAdd.Text = LoadLanguage(Prvek, "AddFilter")
                    .ciAll.Text = LoadLanguage(Prvek, "AllPic")
                    .ciDel.Text = LoadLanguage(Prvek, "DelFilter")
                    .ciMask.Text = LoadLanguage(Prvek, "Mask")
                    .ciModifyDirs.Text = LoadLanguage(Prvek, "ModifyDirs")
                    .ciRename.Text = LoadLanguage(Prvek, "RenameFilter")
                    .ciNews.Text = LoadLanguage(Prvek, "NewFilters")
                    .ciOpen.Text = LoadLanguage(Prvek, "miOpen")
                    .ciLastFile.Text = LoadLanguage(Prvek, "miLastFile")
                    .ciUseCur.Text = LoadLanguage(Prvek, "miUseCur")
                    .miEnd.Text = LoadLanguage(Prvek, "miEnd")
                    .mnuData.Text = LoadLanguage(Prvek, "mnuDatabases")
                    .mnuPics.Text = LoadLanguage(Prvek, "mnuPictures")
                    .mnuFilters.Text = LoadLanguage(Prvek, "mnuFilters")
                    .mnuAct.Text = LoadLanguage(Prvek, "mnuAction")
                    .mnuLge.Text = LoadLanguage(Prvek, "mnuLanguage")
                    .miAss.Text = LoadLanguage(Prvek, "miAssociation")
                    .ciShow.Text = LoadLanguage(Prvek, "ciShow.Text")
                End With
            Case "frmView"
                With frmView.DefInstance
                    ' These two items take their texts from [frmPopupMenu], not from [frmView].
                    .ciOpen.Text = LoadLanguage("frmPopupMenu", "miOpen")
                    .ciLastFile.Text = LoadLanguage("frmPopupMenu", "miLastFile")
                    .ciBack.Text = LoadLanguage(Prvek, "BackPic")
                    .ciClose.Text = LoadLanguage(Prvek, "CloseViewer")
                    .ciFullScreen.Text = LoadLanguage(Prvek, "FullScreen")
                    .ciNext.Text = LoadLanguage(Prvek, "NextPic")
                    .ciSize.Text = LoadLanguage(Prvek, "ciSize.Text")
                    .ciBig.Text = LoadLanguage(Prvek, "ciBig.Text")
                    .ciSmall.Text = LoadLanguage(Prvek, "ciSmall.Text")
                    .ciRotate.Text = LoadLanguage(Prvek, "ciRotate.Text")
                    .ciLeft.Text = LoadLanguage(Prvek, "ciLeft.Text")
                    .ciRight.Text = LoadLanguage(Prvek, "ciRight.Text")
                    .ciVer.Text = LoadLanguage(Prvek, "ciVer.Text")
                    .ciHor.Text = LoadLanguage(Prvek, "ciHor.Text")
                    .ciScreen.Text = LoadLanguage(Prvek, "ciScreen.Text")
                End With
            Case "frmDatabaze"
                With frmDatabaze.DefInstance
                    ' With useFrmData 1 the dialog shows language-selection texts, and otherwise
                    ' database texts; the last four buttons read the same keys in both modes.
                    If useFrmData = 1 Then
                        .freDatabaze.Text = LoadLanguage(Prvek, "Form1")
                        .Text = LoadLanguage(Prvek, "Form2")
                        .cmdNew.Text = LoadLanguage(Prvek, "NewLge")
                    Else
                        .Text = LoadLanguage(Prvek, "Caption")
                        .freDatabaze.Text = LoadLanguage(Prvek, "freData")
                        .cmdNew.Text = LoadLanguage(Prvek, "NewData")
                    End If
                    .cmdDel.Text = LoadLanguage(Prvek, "DelData")
                    .cmdOK.Text = LoadLanguage(Prvek, "LoadData")
                    .cmdUse.Text = LoadLanguage(Prvek, "UseLge")
                End With
            Case "frmDir"
                With frmDir.DefInstance
                    .Text = LoadLanguage(Prvek, "Caption")
                    .cmdAdd.Text = LoadLanguage(Prvek, "AddDir")
                    .cmdDel.Text = LoadLanguage(Prvek, "DelDir")
                    .cmdUse.Text = LoadLanguage(Prvek, "UseDirs")
                End With
            Case "frmAssociation"
                ' The section is named frmAssociation while the form is frmAssoc, so callers must
                ' pass "frmAssociation".
                With frmAssoc.DefInstance
                    .Text = LoadLanguage(Prvek, "Text")
                    .gbxTitle.Text = LoadLanguage(Prvek, "gbxTitle.Text")
                    .lblDescription.Text = LoadLanguage(Prvek, "lblDescription.Text")
                    .chdExt.Text = LoadLanguage(Prvek, "chdExt.Text")
                    .cmdVse.Text = LoadLanguage(Prvek, "cmdVse.Text")
                    .cmdNic.Text = LoadLanguage(Prvek, "cmdNic.Text")
                    .cmdUse.Text = LoadLanguage(Prvek, "cmdUse.Text")
                    .cmdCancel.Text = LoadLanguage(Prvek, "cmdCancel.Text")
                End With
        End Select


    End Sub

    ''' <summary>
    ''' Runs in two passes: the language first (useFrmData 1), then the database (useFrmData 0).
    ''' Each pass shows frmDatabaze modally when its setting is missing or its files are absent. The
    ''' form texts are localized here only when a valid language is already stored.
    ''' </summary>
    Public Sub checkDatabases()

        ' pokud neexistuje databaze, tak ji vytvorim
        useFrmData = 1
        System.Windows.Forms.Application.DoEvents()

        INIstrin = New String(Chr(0), 255)
        h = GetPrivateProfileString("Setting", "Language", "", INIstrin, 255, iniCesta)
        ' The default is empty, so h is 0 both for a missing key and for an empty value.
        If h = 0 Then
            frmDatabaze.DefInstance.ShowDialog()
        Else
            Jazyk = Left(INIstrin, h)

            If (Not IsFile(Cesta & "\" & Jazyk & ".lge")) Then
                frmDatabaze.DefInstance.ShowDialog()
            Else
                changeLanguage("frmMain")
            End If
        End If


        useFrmData = 0
        System.Windows.Forms.Application.DoEvents()
        INIstrin = New String(Chr(0), 255)
        h = GetPrivateProfileString("Setting", "Database", "", INIstrin, 255, iniCesta)

        If h = 0 Then
            frmDatabaze.DefInstance.ShowDialog()
        Else
            Soubor = Left(INIstrin, h)
            ' Both checks use And, so the dialog appears only when neither .dir nor .fil exists;
            ' either one alone is accepted.
            If (Not IsFile(Cesta & "\" & Soubor & ".dir")) And (Not IsFile(Cesta & "\" & Soubor & ".fil")) Then
                frmDatabaze.DefInstance.ShowDialog()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for a name and, if it is free, records it as the current database. No database file is
    ''' created here. An empty or cancelled input exits, and the name is refused when any of its
    ''' .dir, .pic or .fil files already exists, since Dir returns "" only when nothing matches.
    ''' </summary>
    Public Sub newDatabase()

        System.Windows.Forms.Application.DoEvents()

        strin = Trim(InputBox(LoadLanguage("frmMain", "cmdNovy1"), LoadLanguage("frmMain", "cmdNovy2")))

        If strin = "" Then Exit Sub
        If Dir(Cesta & "\" & strin & ".dir") <> "" Or Dir(Cesta & "\" & strin & ".pic") <> "" Or Dir(Cesta & "\" & strin & ".fil") <> "" Then
            MsgBox(LoadLanguage("Others", "Database") & " " & UCase(strin) & " " & LoadLanguage("Others", "Exists"), MsgBoxStyle.Information, "info")
            Exit Sub
        End If

        WritePrivateProfileString("Setting", "Database", strin, iniCesta)
        Soubor = strin
    End Sub

    ''' <summary>
    ''' Returns True when the file is absent or its attributes could be reset to Normal, which
    ''' clears read-only among others. It returns False after a message for a CD-ROM drive or for a
    ''' failed reset. The drive root is the first three characters, such as "D:\" for "D:\x\a.pic".
    ''' </summary>
    Public Function checkAttr(ByRef attrFile As String) As Boolean

        Select Case GetDriveType(Left(attrFile, 3))
            Case DRIVE_CDROM
                MsgBox("File " & UCase(getNameFrom(attrFile)) & " is on disk that´s only for read.", MsgBoxStyle.Exclamation, "")
            Case Else
                Dim fiAttr As New System.IO.FileInfo(attrFile)
                If (Not fiAttr.Exists) Then
                    checkAttr = True
                    Exit Function
                Else
                    Try
                        fiAttr.Attributes = System.IO.FileAttributes.Normal
                        checkAttr = True
                        Exit Function
                    Catch
                        MsgBox("File " & UCase(attrFile) & " isn´t accessible.", MsgBoxStyle.Exclamation, "")
                    End Try
                End If
        End Select

    End Function

    Public Sub StartCursor()

        ' A copy of the current cursor is kept so RestoreCursor can put the system arrow back.
        lngOldCursor = CopyIcon(GetCursor())
        ' The arrow is replaced only when Cesta\cur.ani exists; otherwise lngNewCursor keeps its
        ' earlier value, which is 0 at start, and RestoreCursor then does nothing.
        If IsFile(Cesta & "\cur.ani") Then
            lngNewCursor = LoadCursorFromFile(Cesta & "\cur.ani")
            SetSystemCursor(lngNewCursor, OCR_NORMAL)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the system arrow with any existing cursor file. lngOldCursor is not refreshed, so
    ''' RestoreCursor still returns to the copy made by StartCursor.
    ''' </summary>
    Public Sub UseCursor(ByRef Cur As String)

        If Not IsFile(Cur) Then Exit Sub
        lngNewCursor = LoadCursorFromFile(Cur)
        SetSystemCursor(lngNewCursor, OCR_NORMAL)

    End Sub

    Public Sub RestoreCursor()

        If lngOldCursor = 0 Or lngNewCursor = 0 Then Exit Sub
        SetSystemCursor(lngOldCursor, OCR_NORMAL)

    End Sub

    ''' <summary>
    ''' Opens the selected picture in an external program: Index 0 asks for an .exe, and other
    ''' indexes reuse runProgs. A picture must be selected in lsvPics, or SelectedItems.Item(0)
    ''' raises an exception.
    ''' </summary>
    Public Sub runProg(ByVal Index As Integer)

        If Index = 0 Then
            With frmMain.DefInstance.ofdProg
                .Filter = LoadLanguage("frmPopupMenu", "cdOpen.Filter") & " (*.exe)|*.exe"
                .Title = LoadLanguage("frmPopupMenu", "cdOpen.Title")
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                'Jestli nebyl nazev souboru spravn vyplnen, preskoc dal
                If (Not .CheckFileExists) Then Exit Sub

                'Uloz spravnej soubor do posledni ulozenych
                LoadLastFiles(.FileName)

                ' Both parts are quoted so paths with spaces survive, for example "C:\p\v.exe"
                ' "C:\pics\a.jpg".
                Shell(Chr(34) & .FileName & Chr(34) & " " & Chr(34) & frmMain.DefInstance.lsvPics.SelectedItems.Item(0).Tag.ToString & Chr(34), AppWinStyle.NormalFocus)
            End With
        Else
            ' runProgs entries are already quoted by LoadLastFiles, so only the picture path gets
            ' quotes here.
            Shell(runProgs(Index) & " " & Chr(34) & frmMain.DefInstance.lsvPics.SelectedItems.Item(0).Tag.ToString & Chr(34), AppWinStyle.NormalFocus)
        End If

    End Sub

    ''' <summary>
    ''' The recent programs, newest first, kept quoted in the settings as Prog1 to Prog5. A program
    ''' given joins them. Each gets an item under ciOpen of frmMain and of frmView, after ciLastFile,
    ''' so an item's index is its index in runProgs.
    ''' </summary>
    Public Sub LoadLastFiles(ByVal Program As String)

        Dim i As Integer
        Dim Seznam As New ArrayList
        Dim Nabidka As System.Windows.Forms.MenuItem

        If Program <> "" Then Seznam.Add(Chr(34) & Program & Chr(34))
        For i = 1 To 5
            INIstrin = New String(Chr(0), 255)
            h = GetPrivateProfileString("Setting", "Prog" & i, "", INIstrin, 255, iniCesta)
            strin = Left(INIstrin, h)
            ' Duplicates are detected by exact, quoted, case-sensitive text, and the list stops at
            ' five. With A to E stored and X given, the result is X, A, B, C, D, and E is dropped.
            If strin <> "" And Seznam.Count < 5 And Not Seznam.Contains(strin) Then Seznam.Add(strin)
        Next

        ' ReDim to Count yields indexes 0 through Count, leaving slot 0 empty so entries line up
        ' with menu positions.
        ReDim runProgs(Seznam.Count)
        For Each Nabidka In New System.Windows.Forms.MenuItem() {frmMain.DefInstance.ciOpen, frmView.DefInstance.ciOpen}
            ' Removing everything after position 0 keeps ciLastFile and clears the old program
            ' entries in both menus.
            Do While Nabidka.MenuItems.Count > 1
                Nabidka.MenuItems.RemoveAt(1)
            Loop
        Next
        For i = 1 To Seznam.Count
            runProgs(i) = Seznam(i - 1)
            WritePrivateProfileString("Setting", "Prog" & i, runProgs(i), iniCesta)
            ' Menu texts drop the quotes. Only the frmMain items are owner-drawn and get the draw
            ' and measure handlers.
            With frmMain.DefInstance.ciOpen.MenuItems.Add(Replace(runProgs(i), Chr(34), ""), AddressOf frmMain.DefInstance.ciLastFile_Click)
                .OwnerDraw = True
                AddHandler .DrawItem, AddressOf frmMain.DefInstance.mi_DrawItem
                AddHandler .MeasureItem, AddressOf frmMain.DefInstance.mi_MeasureItem
            End With
            frmView.DefInstance.ciOpen.MenuItems.Add(Replace(runProgs(i), Chr(34), ""), AddressOf frmView.DefInstance.ciLastFile_Click)
        Next

    End Sub

    ''' <summary>
    ''' Empty input gives False; FileInfo.Exists is False for a directory, so a folder path also
    ''' returns False.
    ''' </summary>
    Public Function IsFile(ByVal File As String) As Boolean

        If File = "" Then
            Exit Function
        End If
        Dim fiFile As New System.IO.FileInfo(File)
        IsFile = fiFile.Exists
    End Function

    ''' <summary>
    ''' Deletes the file if present. A failure only shows a message and is not raised, so callers
    ''' carry on with the file still in place.
    ''' </summary>
    Public Sub KillFile(ByVal File As String)

        If File = "" Then
            Exit Sub
        End If
        Dim fiFile As New System.IO.FileInfo(File)
        Try
            If fiFile.Exists Then
                fiFile.Delete()
            End If
        Catch
            MsgBox("Soubor " & UCase(fiFile.Name) & " je nepřístupný.", MsgBoxStyle.Exclamation, frmMain.DefInstance.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Recurses depth-first. Files of a folder are listed before its subfolders. The skipped system
    ''' folder names apply at every depth, and so does a subfolder that may not be listed.
    ''' </summary>
    Public Sub getDirs(ByVal mainPath As String)
        Dim Dirs() As String
        ' Only subfolders of mainPath are scanned here; the caller handles mainPath's own files,
        ' as loadDirs does with FindFiles.
        Dirs = System.IO.Directory.GetDirectories(mainPath)
        Dim fiFile As System.IO.DirectoryInfo
        For Each Dir As String In Dirs
            fiFile = New System.IO.DirectoryInfo(Dir)
            If (Not LCase(fiFile.Name) = "system volume information") And (Not LCase(fiFile.Name) = "recycler") And (Not LCase(fiFile.Name) = "recycled") Then
                Try
                    FindFiles(Dir)
                    getDirs(Dir)
                Catch ex As System.UnauthorizedAccessException
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the pictures found directly in onePath to lsvPicsMem, matched by lower-case extension,
    ''' with the file name as Text and the full path as Tag. Entries are appended without checking
    ''' for an existing name.
    ''' </summary>
    Public Sub FindFiles(ByVal onePath As String)
        Dim Files() As String
        Files = System.IO.Directory.GetFiles(onePath)
        Dim fiFile As System.IO.FileInfo
        Dim lvItem As System.Windows.Forms.ListViewItem

        For Each Fil As String In Files
            fiFile = New System.IO.FileInfo(Fil)

            If LCase(Fil) Like "*.bmp" Or LCase(Fil) Like "*.jpg" Or LCase(Fil) Like "*.gif" Or LCase(Fil) Like "*.jpeg" Or LCase(Fil) Like "*.dib" Or LCase(Fil) Like "*.wmf" Or LCase(Fil) Like "*.emf" Or LCase(Fil) Like "*.ico" Or LCase(Fil) Like "*.cur" Or LCase(Fil) Like "*.ani" Then

                lvItem = New System.Windows.Forms.ListViewItem
                lvItem.Text = fiFile.Name
                lvItem.Tag = fiFile.FullName
                frmMain.DefInstance.lsvPicsMem.Items.Add(lvItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills lsvPicsMem from the folders listed one per line in the .dir file, then calls loadPics.
    ''' When the .dir file is missing or no pictures result, frmDir is shown modally, and the load
    ''' starts over when a is -333 afterwards.
    ''' </summary>
    Public Sub loadDirs()

        If Not (IsFile(Cesta & "\" & Soubor & ".dir")) Then
            frmDir.DefInstance.ShowDialog()
            If a = -333 Then loadDirs()
        Else
            frmMain.DefInstance.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            FileOpen(1, Cesta & "\" & Soubor & ".dir", OpenMode.Input)
            ' Clearing before the scan keeps a reload from duplicating entries.
            frmMain.DefInstance.lsvPicsMem.Items.Clear()

            Dim fiFile As System.IO.DirectoryInfo
            Try
                Do Until EOF(1)
                    strin = LineInput(1)

                    fiFile = New System.IO.DirectoryInfo(strin)

                    ' Listed folders that no longer exist are skipped silently; each existing one
                    ' adds its own files first, then its subtree.
                    If (fiFile.Exists) Then
                        FindFiles(strin)
                        getDirs(strin)
                    End If
                Loop
            Finally
                ' Finally closes file number 1 even when a scan throws.
                FileClose(1)
            End Try
            ' loadPics runs with Vybrat False, so every picture matching Mask is shown.
            loadPics()
            frmMain.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
            If frmMain.DefInstance.lsvPics.Items.Count = 0 Then
                MsgBox(LoadLanguage("Others", "NoPicture"), MsgBoxStyle.Information, frmMain.DefInstance.Text)

                frmDir.DefInstance.ShowDialog()
                If a = -333 Then loadDirs()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the combo with the answers for the filter at iIndex, beginning with an empty entry,
    ''' then shows that filter's current answer from its second column.
    ''' </summary>
    Public Sub clickItemFilter(ByRef iIndex As Integer)
        Dim pomAnswer As ArrayList

        With frmMain.DefInstance
            .cboFilter.Items.Clear()
            pomAnswer = New ArrayList(getAnswers(.lsvFilters.Items.Item(iIndex).Text))
            If Not IsNothing(pomAnswer) Then
                .cboFilter.Items.AddRange(pomAnswer.ToArray)
            End If
            .cboFilter.Text = (.lsvFilters.Items.Item(iIndex).SubItems.Item(1).Text)
        End With
        
    End Sub

    ''' <summary>
    ''' Returns the lines under the exact header [selFil] up to the next header, skipping blank
    ''' lines, after a leading "". For [Color], Red, Blue, [Size], the result is "", "Red", "Blue".
    ''' A header on the last line gives only "". A missing .fil file makes FileOpen raise an error.
    ''' </summary>
    Public Function getAnswers(ByVal selFil As String) As ArrayList
        'načte odpovědi
        Dim save As Boolean
        ' Opens file number 1, so it must not be called while loadPics, modifyPIC or modifyFIL has
        ' number 1 open.
        FileOpen(1, Cesta & "\" & Soubor & ".fil", OpenMode.Input)
        Dim pomList As New ArrayList
        pomList.Add("")
        Do Until EOF(1)
            strin = LineInput(1)
            If strin = "[" & selFil & "]" Then
                If EOF(1) Then
                    Exit Do
                Else
                    ' The first answer line is read here so the same pass can store it; the header
                    ' itself is never added.
                    strin = LineInput(1)
                    save = True
                End If
            End If
            If save And (Not strin = "") Then
                If Left(strin, 1) = "[" Then Exit Do
                pomList.Add(strin)
            End If
        Loop
        FileClose(1)
        Return pomList
    End Function


End Module
