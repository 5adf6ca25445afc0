' Shows the pictures listed in frmMain's lsvPics one at a time, each centred on this form and
' scaled to fit it, with picIndex selecting the current item. nextPic and backPic move picIndex
' with wrap-around and call showViewPicture, which sizes the box from the image's pixel size and
' reapplies a quarter turn stored per picture name in the profile file Cesta\Soubor.pic. The
' rotate commands turn the shown image and record the new turn through RotateState, so
' showViewPicture reapplies it the next time that picture is opened. The resize commands and
' Magnify change the box size and then call setPosition, which recentres the box and shows it
' again. Clicks split the form into left, middle and right thirds, with a strip along the bottom
' that toggles the title.
Option Strict On
Option Explicit On 

#Region "Imports"
Imports System
Imports System.Drawing.Drawing2D
#End Region

Friend Class frmView

	''' <summary>
	''' The first instance becomes the shared default in two cases: when DefInstance builds it, or
	''' when this form's class holds the program's entry point. Any error from that entry-point
	''' check is swallowed, and the instance is then simply not recorded.
	''' </summary>
	Public Sub New()
		
		MyBase.New()
        If frmDefInstance Is Nothing Then
            If IniDefInstance Then
                frmDefInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType() Then
                        frmDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' Lazily creates the form when none exists or the stored one is disposed. IniDefInstance is
	''' raised around the New call so that the constructor stores the new instance as the default.
	''' </summary>
	Shared Property DefInstance() As frmView
		Get
			If frmDefInstance Is Nothing OrElse frmDefInstance.IsDisposed Then
				IniDefInstance = True
                frmDefInstance = New frmView
                IniDefInstance = False
			End If
			DefInstance = frmDefInstance
		End Get
		Set(ByVal Value As frmView)
			frmDefInstance = Value
		End Set
	End Property
	Private Shared frmDefInstance As frmView
	Private Shared IniDefInstance As Boolean
	
	''' <summary>
	''' The widest menu text measured so far plus 20, kept across MeasureItem calls so that every
	''' item gets the same width.
	''' </summary>
	Private MaxMenuWidth As Integer
    Private eFont As New Font("Tahoma", 8, FontStyle.Regular)

#Region "Form Events proc"

    ''' <summary>
    ''' Owner-draws each context menu item. A selected item gets the highlight background and text
    ''' colour. Every other item gets the menu background, and its text is greyed when the item is
    ''' disabled. The text starts 20 px in, which leaves room for the icon.
    ''' </summary>
    Private Sub ci_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ciOpen.DrawItem, ciClose.DrawItem, ciSize.DrawItem, ciRotate.DrawItem, ciFullScreen.DrawItem, ciBack.DrawItem, ciNext.DrawItem
        Dim iMb As MenuItem
        Dim aframe As RectangleF
        Dim sf As StringFormat
        Dim iColor As Color
        Dim IsSelected As Boolean
        Dim Ikona As Short
        iMb = CType(sender, MenuItem)

        aframe = New RectangleF(e.Bounds.Left + 20, e.Bounds.Top + 2, e.Bounds.Right, e.Bounds.Bottom - 2)
        sf = New StringFormat
        iColor = CType(IIf(iMb.Enabled, SystemColors.MenuText, SystemColors.InactiveBorder), Color)
        Ikona = -1
        iMb.OwnerDraw = True
        sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        IsSelected = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        If IsSelected Then
            e.DrawBackground()
            iColor = SystemColors.HighlightText
        Else
            e.Graphics.FillRectangle(SystemBrushes.Menu, e.Bounds)
        End If
        ' The icon is picked by the item's position in its menu and taken from frmMain's imgMain
        ' list. Positions 3 and 7, and any position above 8, draw no icon.
        Select Case iMb.Index
            Case 0 : Ikona = 14 'DNext
            Case 1 : Ikona = 15 'DBack
            Case 2 : Ikona = 16
            Case 4 : Ikona = 17
            Case 5 : Ikona = 18
            Case 6 : Ikona = 19
            Case 8 : Ikona = 2
        End Select

        If Ikona <> -1 Then e.Graphics.DrawImageUnscaled(frmMain.DefInstance.imgMain.Images.Item(Ikona), e.Bounds.Left + 1, e.Bounds.Top + 1)

        Using Stetec As New SolidBrush(iColor)
            e.Graphics.DrawString(iMb.Text, eFont, Stetec, aframe, sf)
        End Using
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Width grows monotonically across calls. For example, texts measuring 30 px and then 60 px
    ''' give widths of 50 and then 80. Height is at least the small-icon height plus 2, so the icon
    ''' always fits.
    ''' </summary>
    Private Sub ci_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ciOpen.MeasureItem, ciClose.MeasureItem, ciSize.MeasureItem, ciRotate.MeasureItem, ciFullScreen.MeasureItem, ciBack.MeasureItem, ciNext.MeasureItem
        Dim c As MenuItem
        Dim sf As StringFormat
        Dim tSize, iSize As Size
        c = CType(sender, MenuItem)
        sf = New StringFormat
        tSize = e.Graphics.MeasureString(c.Text, eFont).ToSize
        MaxMenuWidth = Math.Max(MaxMenuWidth, tSize.Width + 20)
        iSize = e.Graphics.MeasureString(c.Text, eFont, New PointF(0, 0), sf).ToSize
        e.ItemHeight = Math.Max(iSize.Height + 2, SystemInformation.SmallIconSize.Height + 2)
        e.ItemWidth = MaxMenuWidth
        sf.Dispose()
    End Sub

    Private Sub frmView_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Up and Escape both close the viewer. Subtract shrinks the picture and Add enlarges it,
        ' because Magnify subtracts its argument from the width.
        Select Case e.KeyData
            Case System.Windows.Forms.Keys.Up
                Me.Close()
            Case System.Windows.Forms.Keys.Right
                nextPic()
            Case System.Windows.Forms.Keys.Left
                backPic()
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            Case System.Windows.Forms.Keys.Space
                lblTitle.Visible = Not lblTitle.Visible
            Case System.Windows.Forms.Keys.F
                a = 1
                FullScreen()
            Case System.Windows.Forms.Keys.Subtract
                Magnify(120)
            Case System.Windows.Forms.Keys.Add
                Magnify(-120)
        End Select
    End Sub

    Private Sub frmView_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        changeLanguage(Me.Name)
        ' a is set to 0 here before FullScreen runs. The F key and the menu item set it to 1
        ' instead.
        a = 0
        FullScreen()
    End Sub

    ''' <summary>
    ''' Selects and scrolls to the picture last shown, so the main list follows what was viewed.
    ''' </summary>
    Private Sub frmView_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        With frmMain.DefInstance.lsvPics
            .SelectedItems.Clear()
            .Items.Item(picIndex).Selected = True
            .Items.Item(picIndex).EnsureVisible()
            ' The check is case-sensitive, so only names ending in lower-case "gif" keep their
            ' image. A disposed image is let go: the closed viewer is shown again.
            If Strings.Right(.Items.Item(picIndex).Text, 3) <> "gif" Then
                If Not IsNothing(picBox.Image) Then picBox.Image.Dispose()
                picBox.Image = Nothing
            End If
        End With
    End Sub

    Private Sub picBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox.DoubleClick
        Me.Close()
    End Sub

    Private Sub lblTitle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblTitle.Click
        lblTitle.Visible = Not lblTitle.Visible
    End Sub

    Private Sub ciFullScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciFullScreen.Click
        a = 1
        FullScreen()
    End Sub

    Private Sub ciBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciBack.Click
        backPic()
    End Sub

    Private Sub ciClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciClose.Click
        Me.Close()
    End Sub
    Public Sub ciLastFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciLastFile.Click
        runProg(CType(sender, System.Windows.Forms.MenuItem).Index)
    End Sub

    Private Sub ciNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciNext.Click
        nextPic()
    End Sub
    Public Sub nextPic()
        ' Wraps around the list. With 5 items, index 4 goes to 0.
        picIndex = picIndex + 1
        If picIndex = frmMain.DefInstance.lsvPics.Items.Count Then picIndex = 0
        showViewPicture()
    End Sub
    Public Sub backPic()
        picIndex = picIndex - 1
        ' With 5 items, index 0 goes back to 4.
        If picIndex = -1 Then picIndex = frmMain.DefInstance.lsvPics.Items.Count - 1
        showViewPicture()
    End Sub
    Private Sub frmView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        proMouseMove(CInt(Me.Width / 3), e.X, e.Y)
    End Sub

    Private Sub picBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBox.MouseMove
        proMouseMove(CInt(picBox.Width / 3), e.X, e.Y)
    End Sub
    Private Sub frmView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            proMouseClick(CInt(Me.Width / 3), e.X, e.Y)
        End If
    End Sub

    Private Sub picBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBox.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            proMouseClick(CInt(picBox.Width / 3), e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' CL is one third of the width. Within 30 px of the form's bottom the cursor is a hand, and
    ''' elsewhere it points to the third's action. An x equal to CL or 2*CL matches no branch and
    ''' leaves the cursor unchanged.
    ''' </summary>
    Private Sub proMouseMove(ByVal CL As Integer, ByVal xMouse As Integer, ByVal yMouse As Integer)
        If yMouse > Me.Height - 30 Then
            Me.Cursor = System.Windows.Forms.Cursors.Hand
        Else
            If xMouse < CL Then Me.Cursor = System.Windows.Forms.Cursors.PanWest
            If xMouse > CL And xMouse < CL * 2 Then Me.Cursor = System.Windows.Forms.Cursors.PanSouth
            If xMouse > CL * 2 Then Me.Cursor = System.Windows.Forms.Cursors.PanEast
        End If
    End Sub
    ''' <summary>
    ''' Mirrors proMouseMove's regions. The bottom strip toggles the title, and the left, middle and
    ''' right thirds go back, close and go next.
    ''' </summary>
    Private Sub proMouseClick(ByVal CL As Integer, ByVal xMouse As Integer, ByVal yMouse As Integer)
        If yMouse > Me.Height - 30 Then
            lblTitle.Visible = Not lblTitle.Visible
        Else
            If xMouse < CL Then backPic()
            If xMouse > CL And xMouse < CL * 2 Then Me.Close()
            If xMouse > CL * 2 Then nextPic()
        End If
    End Sub

    Private Sub frmView_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Magnify(e.Delta)
    End Sub

    Private Sub ciBig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciBig.Click
        Magnify(-120)
    End Sub
    Private Sub ciSmall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciSmall.Click
        Magnify(120)
    End Sub
    ''' <summary>
    ''' A positive ePosun shrinks the box, and a wheel turned up gives a positive Delta. The step
    ''' grows with the box's width. Deltas of 120 give a 60 px step below 500 px width, 120 above
    ''' 500, and 240 above 1000.
    ''' </summary>
    Private Sub Magnify(ByVal ePosun As Integer)
        Dim Posun As Integer
        Dim Zmena As Double
        Posun = CInt(ePosun / 2)
        If picBox.Width > 500 Then Posun = ePosun
        If picBox.Width > 1000 Then Posun = ePosun * 2
        ' A zero height would make the aspect ratio divide by zero.
        If picBox.Height = 0 Then Exit Sub
        ' The height follows from the new width through this ratio, which keeps the aspect. For
        ' example, 400x300 shrunk by 60 becomes 340x255.
        Zmena = picBox.Width / picBox.Height
        ' The checks here stop the width going below 15 px, and stop a box already under 15 px
        ' tall from shrinking further.
        If picBox.Width - Posun < 15 Then Exit Sub
        If CInt(picBox.Width / Zmena) < 15 And Posun > 0 Then Exit Sub
        picBox.Visible = False
        picBox.Width = picBox.Width - Posun
        picBox.Height = CInt(picBox.Width / Zmena)
        setPosition()
    End Sub
#End Region

#Region "Rotate-Size proc"

    ''' <summary>
    ''' The percentage is the leading number of the clicked item's text, applied to the image's own
    ''' pixel size. For example, an 800x600 image with text starting "50" gives a 400x300 box.
    ''' </summary>
    Private Sub ciSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ci50.Click, ci100.Click, ci200.Click
        picBox.Visible = False
        picBox.Width = CInt(picBox.Image.Width * Val(CType(sender, System.Windows.Forms.MenuItem).Text) / 100)
        picBox.Height = CInt(picBox.Image.Height * Val(CType(sender, System.Windows.Forms.MenuItem).Text) / 100)
        setPosition()
    End Sub

    ''' <summary>
    ''' The image is turned in place and the box's sides are swapped. The turn is then stored, so
    ''' showViewPicture reapplies it later.
    ''' </summary>
    Private Sub ciLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciLeft.Click
        Dim pomW As Integer
        picBox.Visible = False
        picBox.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        pomW = picBox.Width
        picBox.Width = picBox.Height
        picBox.Height = pomW
        setPosition()
        RotateState(-90)
    End Sub

    Private Sub ciRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciRight.Click
        Dim pomW As Integer
        picBox.Visible = False
        picBox.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        pomW = picBox.Width
        picBox.Width = picBox.Height
        picBox.Height = pomW
        setPosition()
        RotateState(90)
    End Sub

    ''' <summary>
    ''' Callers hide picBox before they resize it. This method recentres the box on the form and
    ''' then makes it visible again.
    ''' </summary>
    Private Sub setPosition()
        picBox.Left = CInt(Me.Width / 2 - picBox.Width / 2)
        picBox.Top = CInt(Me.Height / 2 - picBox.Height / 2)
        picBox.Invalidate()
        picBox.Visible = True
    End Sub

    Private Sub ciHor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciHor.Click
        picBox.Image.RotateFlip(RotateFlipType.RotateNoneFlipX)
        picBox.Invalidate()
    End Sub

    Private Sub ciVer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciVer.Click
        picBox.Image.RotateFlip(RotateFlipType.RotateNoneFlipY)
        picBox.Invalidate()
    End Sub

    ''' <summary>
    ''' The stored turn is kept under the picture's title as its section. The buffer is 5 characters
    ''' including the terminator, and h is the count read. A value that is missing or not numeric
    ''' counts as 0.
    ''' </summary>
    Private Sub RotateState(ByVal Rotate As Integer)
        Const KeyName As String = "RotateState"
        Dim Rot As Integer
        Const DefaultValue As String = ""
        Const Str_Len As Integer = 5
        Dim picCesta As String = Cesta & "\" & Soubor & ".pic"
        strin = New String(Chr(0), Str_Len)

        h = GetPrivateProfileString(lblTitle.Text, KeyName, DefaultValue, strin, Str_Len, picCesta)
        Rot = CInt(IIf(IsNumeric(Strings.Left(strin, h)), Strings.Left(strin, h), 0))
        Rot = Rot + Rotate
        ' Negative sums are mapped into the range 0 to 270. For example, 0 turned left gives -90,
        ' which becomes 270.
        If Rot = -90 Then Rot = 270
        If Rot = -180 Then Rot = 180
        If Rot = -270 Then Rot = 90
        ' A full turn removes the key, because passing Nothing as the value deletes it. For
        ' example, 270 plus 90 gives 360, and no turn is stored afterwards.
        If Rot = 360 Or Rot = -360 Then
            WritePrivateProfileString(lblTitle.Text, KeyName, Nothing, picCesta)
        Else
            WritePrivateProfileString(lblTitle.Text, KeyName, CStr(Rot), picCesta)
        End If
    End Sub

    Public Sub showViewPicture()
        Dim Obrazek As String
        Dim aImage As Image
        Dim ISize As Size
        Dim boxWidth, boxHeight As Integer
        Dim Rotate As Integer
        Dim Pomer As Double
        Obrazek = frmMain.DefInstance.lsvPics.Items.Item(picIndex).Tag.ToString
        ' IsFile decides whether the listed path still exists as a file.
        If Not IsFile(Obrazek) Then
            ' The item is dropped and nothing is shown. picIndex is left unchanged, so it now
            ' points at the item that followed, the first one when the last was dropped.
            frmMain.DefInstance.lsvPics.Items.Item(picIndex).Remove()
            If picIndex = frmMain.DefInstance.lsvPics.Items.Count Then picIndex = 0
            Exit Sub
        End If
        lblTitle.Text = frmMain.DefInstance.lsvPics.Items.Item(picIndex).Text
        ' The title is given 10 px per character and aligned to the form's right edge.
        lblTitle.Width = Len(lblTitle.Text) * 10
        lblTitle.Left = Me.Width - lblTitle.Width
        ' The previous image is disposed before anything else, so it is let go even when a cursor
        ' follows.
        If Not IsNothing(picBox.Image) Then picBox.Image.Dispose()
        picBox.Image = Nothing
        ' Cursors (names ending in "ani" or "cur") stop here: the title is updated but no image
        ' is loaded, since they can't be read as images.
        If LCase(Strings.Right(Obrazek, 3)) = "ani" Or LCase(Strings.Right(Obrazek, 3)) = "cur" Then Exit Sub
        ' This first load only reads the pixel size. Disposing it at once releases the file that
        ' Image.FromFile keeps open.
        aImage = Image.FromFile(Obrazek)
        ISize = aImage.Size
        aImage.Dispose()
                
        Const KeyName As String = "RotateState"
        Const DefaultValue As String = ""
        Const Str_Len As Integer = 5
        strin = New String(Chr(0), Str_Len)
        h = GetPrivateProfileString(lblTitle.Text, KeyName, DefaultValue, strin, Str_Len, Cesta & "\" & Soubor & ".pic")
        Rotate = CInt(IIf(IsNumeric(Strings.Left(strin, h)), Strings.Left(strin, h), 0))

        ' An 800x600 picture with no stored turn becomes an 800x600 box. With 90 stored it
        ' becomes a 600x800 box.
        If Rotate = 90 Or Rotate = 270 Then
            boxWidth = ISize.Height
            boxHeight = ISize.Width
        Else
            boxWidth = ISize.Width
            boxHeight = ISize.Height
        End If

        ' Icons keep their own size. Every other image is capped so that it fits inside the form.
        If Not LCase(Obrazek) Like "*.ico" Then
            ' This is the box width divided by the box height. It keeps the aspect while one side
            ' is capped at the form size. For example, 2000x1000 on a 1000x800 form gives 2, so
            ' the box is 1000x500. The box's sides, turned as stored, are checked against the form.
            Pomer = boxWidth / boxHeight
            ' When the width overflows, the width is capped and the height recomputed; if the
            ' height then overflows, it is capped and the width recomputed. The ElseIf branch
            ' mirrors this starting from the height.
            If boxWidth > Me.Width Then
                boxWidth = Me.Width
                boxHeight = CInt(boxWidth / Pomer)
                If boxHeight > Me.Height Then
                    boxHeight = Me.Height
                    boxWidth = CInt(boxHeight * Pomer)
                End If
            ElseIf boxHeight > Me.Height Then
                boxHeight = Me.Height
                boxWidth = CInt(boxHeight * Pomer)
                If boxWidth > Me.Width Then
                    boxWidth = Me.Width
                    boxHeight = CInt(boxWidth / Pomer)
                End If
            End If
        End If

        picBox.Width = boxWidth
        picBox.Height = boxHeight
        picBox.Left = CInt(Me.Width / 2 - boxWidth / 2)
        picBox.Top = CInt(Me.Height / 2 - boxHeight / 2)

        ' Stretching lets the image fill the box at whatever size was computed above.
        picBox.SizeMode = PictureBoxSizeMode.StretchImage
        ' The picture is shown as a 32-bit copy: Mono's libgdiplus draws nothing for a 24-bit
        ' image that fills the box at its own size.
        aImage = Image.FromFile(Obrazek)
        ' The shown image is a copy made in memory. Disposing the loaded image releases the file,
        ' and the stored turn is applied only to the copy, so the file on disk is never changed.
        picBox.Image = New Bitmap(aImage)
        aImage.Dispose()
        Select Case Rotate
            Case 90
                picBox.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case 180
                picBox.Image.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case 270
                picBox.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select
        picBox.Visible = True
    End Sub

#End Region


    ''' <summary>
    ''' Fits the current box to the form while keeping its aspect. For example, a 400x300 box on a
    ''' 1000x700 form first becomes 1000x750. That is too tall, so it becomes 933x700.
    ''' </summary>
    Private Sub ciScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ciScreen.Click
        Dim eHeight, eWidth As Integer
        Dim Pomer As Double = picBox.Width / picBox.Height
        eWidth = Me.Width
        eHeight = CInt(Me.Width / Pomer)
        If eHeight > Me.Height Then
            eHeight = Me.Height
            eWidth = CInt(Me.Height * Pomer)
        End If
        picBox.Width = eWidth
        picBox.Height = eHeight
        setPosition()
    End Sub
End Class
