Imports System.ComponentModel

''' <summary>
''' Shared painter for classic MenuItem owner drawing. Call DrawItem and MeasureItem from each
''' item's DrawItem and MeasureItem events. Both set OwnerDraw themselves. The 23-pixel left
''' sidebar, the 23-pixel popup item height and the text at x 26 all depend on each other.
''' </summary>
Module COOLMenusOfficeXP2
    'It should be called by a Menus DrawItems and MeasureItems events

    Private m_Font As New Font("Arial", 8)

    'If you want you can customize some options
#Region "Options"

#Region "Global (used in both desktop menus and macro menus)"

    Private CheckMarkColor As Color                     'Used for setting the Checkmark Color.
    Private showSelectOverSidebar As Boolean = True     'If True, select will show over sidebar. If False, not.
    Private BorderAroundRectangle As Boolean = True     'If True, the system will draw a border around the Rectangle.
    Private drawDisabledIcons As Boolean = True         'If True, icons are given a default disabled color and charachteristic.
    Private drawHazyIcons As Boolean = True             'If True, the system will draw hazy icons on selection.
    Private showSelectOverDisabledItems As Boolean = False  'If True, the Select background will be shown over disabled items
    Private gradientStyle As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical
    'The item select gradientstyle.
    Private UseIconShadow As Boolean = True 'Use shadows under icons

#End Region

#Region "MacroMenu Options"

    ''' <summary>
    ''' This value becomes the separator's item height in MeasureItem, so it also sets the thickness
    ''' of the drawn separator bar.
    ''' </summary>
    Private MenuSeperaterHeight As Integer = 1


#End Region

#End Region

    Public Sub DrawItem(ByVal EvDrawItems As System.Windows.Forms.DrawItemEventArgs, ByVal Mi As MenuItem, Optional ByVal m_Icon As Image = Nothing)
        Mi.OwnerDraw = True
        Dim MainM As Menu = Mi.GetMainMenu()
        ' Top-level bar items have the main menu as Parent. Every other item, including items of a
        ' menu outside any MainMenu, takes this popup branch.
        If Mi.Parent IsNot MainM Then
            'If the MenuItem was not added to the MainMenu Control,
            ' The MenuItem is a SubMenu item in which Iself added SubMenus.
            'Code for all 'SubMenu items in the Menu...
            'Normally just code for 1st level 'popup menu items...
            Mi.OwnerDraw = True
            If GetRealText(Mi) <> "-" Then
                'Code for all popup menu items that are not of style get_Text = "-" (set as a line).

                Dim newRect As Rectangle = EvDrawItems.Bounds

                Dim TextBrush As Brush
                Dim SelectBrush As Brush
                Dim BiColorfulBrush As Brush
                ' WithBorder starts False. It stays False on the selected-but-disabled path, where
                ' no brush is created here.
                Dim WithBorder As Boolean
                'This variable is set to make sure it doesn't dispose of the BiColorfulBrush Twice.
                If showSelectOverSidebar = True Then
                    newRect.X = 0
                Else
                    ' Starting at 23 leaves the sidebar strip (x 0 to 22) out of the background
                    ' fill.
                    newRect.X = 23
                End If
                If ((EvDrawItems.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                    'This code triggers if the mouse has hovers over the menuItem.

                    If ((Not Mi.Enabled) And (Not showSelectOverDisabledItems)) Then
                        'Disabled items get no selection background.
                    Else

                        'Shrinks the Rectangle inwards, 1 pixel on each side.
                        TextBrush = New SolidBrush(Color.Black)

                        ' The select brush is built on a rectangle shifted 1 pixel left. X is
                        ' restored before the background fill below uses newRect.
                        newRect.X = newRect.X - 1

                        ' Both gradient colours are equal, so the fill is solid and gradientStyle
                        ' has no visible effect.
                        SelectBrush = New Drawing2D.LinearGradientBrush(newRect, Color.FromArgb(255, 193, 210, 238), Color.FromArgb(255, 193, 210, 238), gradientStyle)

                        newRect.X = newRect.X + 1

                        BiColorfulBrush = New Drawing2D.LinearGradientBrush(newRect, Color.FromArgb(255, 252, 252, 249), Color.FromArgb(255, 252, 252, 249), Drawing2D.LinearGradientMode.Horizontal)
                        'Make a Gradient Brush for the background.
                        EvDrawItems.Graphics.FillRectangle(BiColorfulBrush, newRect)
                        'FILL the first part of the DrawItem with a BiColor, Background/Backcolor for WinXP style.
                        BiColorfulBrush.Dispose()
                        BiColorfulBrush = Nothing
                        If BorderAroundRectangle = True Then
                            'A Border Is To Be Drawn.
                            If showSelectOverSidebar = True Then
                                ' The background fill started at x 0 and covered the sidebar. The
                                ' sidebar is repainted first so the selection drawn next lies over
                                ' it.
                                EvDrawItems.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(255, 239, 237, 222)), 0, EvDrawItems.Bounds.Top, 23, EvDrawItems.Bounds.Height)
                                EvDrawItems.Graphics.FillRectangle(SelectBrush, newRect.X + 2, newRect.Y + 1, newRect.Width - 4, newRect.Height - 3)
                                EvDrawItems.Graphics.DrawRectangle(New Pen(Color.Blue), newRect.X + 1, newRect.Y + 1, newRect.Width - 4, newRect.Height - 3)
                            Else
                                ' newRect keeps the full Bounds width but starts at x 23, so 26
                                ' and 25 pull it back inside. With width 150, the fill runs from x
                                ' 25 to 148 and the border ends at 148.
                                EvDrawItems.Graphics.FillRectangle(SelectBrush, newRect.X + 2, newRect.Y + 1, newRect.Width - 26, newRect.Height - 3)
                                EvDrawItems.Graphics.DrawRectangle(New Pen(Color.Blue), newRect.X + 1, newRect.Y + 1, newRect.Width - 25, newRect.Height - 3)
                            End If
                        Else
                            'Border Drawing Disabled
                            If showSelectOverSidebar = True Then
                                EvDrawItems.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(255, 239, 237, 222)), 0, EvDrawItems.Bounds.Top, 23, EvDrawItems.Bounds.Height)
                                EvDrawItems.Graphics.FillRectangle(SelectBrush, newRect.X, newRect.Y + 1, newRect.Width - 2, newRect.Height - 3)
                            Else
                                EvDrawItems.Graphics.FillRectangle(SelectBrush, newRect.X, newRect.Y + 1, newRect.Width - 2, newRect.Height - 3)
                                EvDrawItems.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(255, 239, 237, 222)), 0, EvDrawItems.Bounds.Top, 23, EvDrawItems.Bounds.Height)
                            End If
                        End If
                        'is there an icon?
                        If m_Icon Is Nothing Then
                            'no icon is there
                        Else
                            ' Icon shadows are drawn only for selected items. Unselected items use
                            ' the hazy or disabled versions below.
                            If UseIconShadow = True Then
                                'does icon need shadows?
                                If showSelectOverSidebar = False Then EvDrawItems.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(255, 239, 237, 222)), 0, EvDrawItems.Bounds.Top, 23, EvDrawItems.Bounds.Height)
                                'paint sidebar again because it got overwritten

                                Dim bmpShadow As Bitmap
                                ' makeShadow overwrites the pixels of the bitmap it gets. Working
                                ' on this copy keeps m_Icon unchanged.
                                bmpShadow = New Bitmap(m_Icon)
                                ' 11.5 is the middle of the 23-pixel sidebar. For a 16x16 icon in
                                ' a 23-pixel item, CInt(3.5) gives 4, so the shadow lands at (5,
                                ' Top+5) and the icon at (3, Top+3), two pixels apart diagonally.
                                EvDrawItems.Graphics.DrawImage(makeShadow(bmpShadow), (CInt(11.5 - (m_Icon.Width / 2)) + 1), EvDrawItems.Bounds.Top + CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2)) + 1)
                                bmpShadow.Dispose()
                                ' do the shadows
                                EvDrawItems.Graphics.DrawImage(m_Icon, (CInt(11.5 - (m_Icon.Width / 2)) - 1), EvDrawItems.Bounds.Top + (CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2))) - 1)
                                'then draw icon
                            Else
                                EvDrawItems.Graphics.DrawImage(m_Icon, (CInt(11.5 - (m_Icon.Width / 2))), EvDrawItems.Bounds.Top + (CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2))))
                                'if no shadows, then just do the icon
                            End If
                        End If
                        ' True marks SelectBrush as created in this branch, so it is disposed
                        ' below.
                        WithBorder = True
                        'Make sure it disposes of selectBrush.
                    End If
                Else
                    ''no selection
                    TextBrush = New SolidBrush(Color.Black)
                    ''Make textbrush

                    BiColorfulBrush = New Drawing2D.LinearGradientBrush(newRect, Color.FromArgb(255, 252, 252, 249), Color.FromArgb(255, 252, 252, 249), Drawing2D.LinearGradientMode.Horizontal)
                    ' SelectBrush only shares the background brush here. WithBorder False keeps
                    ' the disposal below from touching it.
                    SelectBrush = BiColorfulBrush
                    'Make a Gradient Brush for the background.
                    EvDrawItems.Graphics.FillRectangle(BiColorfulBrush, newRect)
                    'FILL the first part of the DrawItem with a BiColor, Background/Backcolor for WinXP style.
                    EvDrawItems.Graphics.FillRectangle(New Drawing.SolidBrush(Color.FromArgb(255, 239, 237, 222)), 0, EvDrawItems.Bounds.Top, 23, EvDrawItems.Bounds.Height)
                    'Draw a Rect for the SideBar part of the image - Looks good in MSOffice style...
                    If m_Icon Is Nothing Then
                        'no icon is there
                    Else
                        'Draw the Icons...
                        If Mi.Enabled Then
                            ' When drawHazyIcons is True, unselected enabled items show the faded
                            ' icon. The selected branch always draws the full icon.
                            If Not drawHazyIcons Then
                                EvDrawItems.Graphics.DrawImage(m_Icon, (CInt(11.5 - (m_Icon.Width / 2))), EvDrawItems.Bounds.Top + (CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2))))
                            Else
                                Using Hazy As Image = CreateHazyImage(m_Icon)
                                    EvDrawItems.Graphics.DrawImage(Hazy, (CInt(11.5 - (m_Icon.Width / 2))), EvDrawItems.Bounds.Top + (CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2))))
                                End Using
                            End If
                        Else
                            If drawDisabledIcons Then
                                Using Disabled As Image = CreateDisabledImage(m_Icon, Color.FromArgb(255, 180, 177, 163), Color.FromArgb(255, 239, 237, 222))
                                    EvDrawItems.Graphics.DrawImage(Disabled, (CInt(11.5 - (m_Icon.Width / 2))), EvDrawItems.Bounds.Top + (CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2))))
                                End Using
                            Else
                                EvDrawItems.Graphics.DrawImage(m_Icon, (CInt(11.5 - (m_Icon.Width / 2))), EvDrawItems.Bounds.Top + (CInt((EvDrawItems.Bounds.Height / 2) - (m_Icon.Height / 2))))
                            End If
                        End If

                    End If
                    BiColorfulBrush.Dispose()
                    WithBorder = False
                    'Make sure it doesn't dispose of SelectBrush.
                End If

                If WithBorder Then
                    SelectBrush.Dispose()
                End If
                SelectBrush = Nothing


                Dim stringF As New StringFormat    'Used for setting the String Props for MenuItems
                stringF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show       'Set the Hotkey Prefix to Show.
                stringF.SetTabStops(60, New Single() {0})             'Set the Tab Stops to a tab every 60 pixels.

                'If Mi.enabled then set the TextBrush to the color Black.
                'Set the Textbrush to a SolidBrush with the color 197, 194, 184
                If Mi.Enabled Then SelectBrush = TextBrush Else SelectBrush = New SolidBrush(Color.FromArgb(255, 197, 194, 184))
                If Not Mi.Enabled AndAlso TextBrush IsNot Nothing Then TextBrush.Dispose()
                Dim MenuText As String  'Add some spaces where the Shortcut text needs to be written.
                If Mi.ShowShortcut And Mi.Shortcut <> Shortcut.None Then
                    Dim MiShortcutText As String
                    MiShortcutText = Mi.Shortcut.ToString()
                    ' Shortcut enum names such as "CtrlShiftF1" are named by the Keys converter,
                    ' "Ctrl+Shift+F1", as GetRealText does.
                    If Left(MiShortcutText, 4) = "Ctrl" Then
                        MiShortcutText = TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(Mi.Shortcut, Keys))
                    End If
                    MenuText = Mi.Text + "    " + MiShortcutText
                Else
                    ' GetRealText adds the tab and key text only when a shortcut is set, so on
                    ' this branch it returns Mi.Text.
                    MenuText = GetRealText(Mi)
                End If
                'Draw the text according to all settings. 
                EvDrawItems.Graphics.DrawString(MenuText, m_Font, SelectBrush, 26, EvDrawItems.Bounds.Top + 4, stringF)

                SelectBrush.Dispose()
                SelectBrush = Nothing
                stringF.Dispose()
                stringF = Nothing
            Else
                'Code for items with get_Text = '-' (set as a line).
                Dim BiColorfulBrush As New Drawing2D.LinearGradientBrush(EvDrawItems.Bounds, Color.FromArgb(255, 252, 252, 249), Color.FromArgb(255, 252, 252, 249), Drawing2D.LinearGradientMode.Horizontal)
                'Make a Gradient Brush for the background.
                EvDrawItems.Graphics.FillRectangle(BiColorfulBrush, 0, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)
                'Fill Whole BG for Line
                EvDrawItems.Graphics.FillRectangle(New Drawing.SolidBrush(Color.FromArgb(255, 239, 237, 222)), 0, EvDrawItems.Bounds.Top, 23, EvDrawItems.Bounds.Height)
                'Draw a Rect for the SideBar part of the image - Looks good in MSOffice style...

                'Draw the Seperator Bar...
                EvDrawItems.Graphics.FillRectangle(New Drawing.SolidBrush(Color.FromArgb(255, 197, 194, 184)), 38, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)

                BiColorfulBrush.Dispose()
                BiColorfulBrush = Nothing
            End If

            'This code is used if the Item is Checked.
            If Mi.Checked Then
                Dim penColor As Pen
                'Select the Pen to be used for the border of the 'highlighted' box..
                Dim SelectBrush As Brush
                If Mi.Enabled Then
                    ''Use Select Color as the background color of the 'highlighted' box..
                    penColor = New Pen(Color.Blue)
                    ' Alpha 225 lets a little of the sidebar show through the box.
                    SelectBrush = New SolidBrush(Color.FromArgb(225, 180, 200, 255))
                Else
                    penColor = New Pen(Color.Gray)
                    SelectBrush = New SolidBrush(Color.FromArgb(255, 197, 194, 184))
                End If
                'Draw the 18*18 sized 'highlight box'.
                EvDrawItems.Graphics.FillRectangle(SelectBrush, 2, EvDrawItems.Bounds.Top + 2, 18, 18)
                EvDrawItems.Graphics.DrawRectangle(penColor, 2, EvDrawItems.Bounds.Top + 2, 18, 18)

                '(it actually draws the check mark if it is checked)
                Dim CheckMark(2) As Point
                ' The check mark is a two-segment line relative to the item top: down-right from
                ' (8,10) to (10,12), then up-right to (14,8).
                CheckMark(0) = New Point(8, EvDrawItems.Bounds.Top + 10)
                CheckMark(1) = New Point(10, EvDrawItems.Bounds.Top + 12)
                CheckMark(2) = New Point(14, EvDrawItems.Bounds.Top + 8)

                If Mi.Enabled Then
                    EvDrawItems.Graphics.DrawLines(New Pen(Color.Black), CheckMark)
                Else
                    EvDrawItems.Graphics.DrawLines(New Pen(Color.Gray), CheckMark)
                End If
            End If

        Else
            'If is Submenuitem Other Code...
            Mi.OwnerDraw = True


            'This code will draw the normal grey circle around main manu/sub menu selected items
            If ((EvDrawItems.State And DrawItemState.HotLight) = DrawItemState.HotLight) Then
                Dim StringF As New StringFormat    'Used for setting the String Props for MenuItems
                StringF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show       'Set the Hotkey Prefix to Show.
                StringF.SetTabStops(30, New Single() {0})             'Set the Tab Stops to a tab every 30 pixels.
                Dim Brush1 As New Drawing2D.LinearGradientBrush(EvDrawItems.Bounds, Color.FromArgb(255, 193, 210, 238), Color.FromArgb(255, 193, 210, 238), Drawing2D.LinearGradientMode.Horizontal)
                EvDrawItems.Graphics.FillRectangle(Brush1, EvDrawItems.Bounds.X + 2, EvDrawItems.Bounds.Y + 1, EvDrawItems.Bounds.Width - 7, EvDrawItems.Bounds.Height - 2)
                EvDrawItems.Graphics.DrawRectangle(Pens.Black, EvDrawItems.Bounds.X + 1, EvDrawItems.Bounds.Y + 1, EvDrawItems.Bounds.Width - 7, EvDrawItems.Bounds.Height - 2)
                Dim CalcText As Point
                ' This centres the text, then the +3 below nudges it right. Example: bounds width
                ' 60 and text width 30 give X = 15, drawn at Left+18.
                CalcText.X = CInt(EvDrawItems.Bounds.Width / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Width / 2)
                CalcText.Y = CInt(EvDrawItems.Bounds.Height / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Height / 2)
                EvDrawItems.Graphics.DrawString(Mi.Text, m_Font, New Drawing.SolidBrush(Color.Black), EvDrawItems.Bounds.Left + CalcText.X + 3, EvDrawItems.Bounds.Top + CalcText.Y, StringF)
            ElseIf ((EvDrawItems.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                Dim StringF As New StringFormat    'Used for setting the String Props for MenuItems
                StringF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show       'Set the Hotkey Prefix to Show.
                StringF.SetTabStops(30, New Single() {0})             'Set the Tab Stops to a tab every 30 pixels.
                Dim Brush1 As New Drawing2D.LinearGradientBrush(EvDrawItems.Bounds, Color.FromArgb(255, 239, 237, 222), Color.FromArgb(255, 239, 237, 222), Drawing2D.LinearGradientMode.Horizontal)

                ' This dark fill starts 6 pixels lower and is 3 pixels wider than the face drawn
                ' over it. Only a 3-pixel strip on the right stays visible as a drop shadow.
                EvDrawItems.Graphics.FillRectangle(New Drawing.SolidBrush(Color.FromArgb(70, 0, 0, 0)), EvDrawItems.Bounds.X + 2, EvDrawItems.Bounds.Y + 6, EvDrawItems.Bounds.Width - 4, EvDrawItems.Bounds.Height - 6)
                EvDrawItems.Graphics.FillRectangle(Brush1, EvDrawItems.Bounds.X + 2, EvDrawItems.Bounds.Y + 2, EvDrawItems.Bounds.Width - 7, EvDrawItems.Bounds.Height)

                EvDrawItems.Graphics.DrawRectangle(New Pen(Color.DimGray), EvDrawItems.Bounds.X + 1, EvDrawItems.Bounds.Y + 1, EvDrawItems.Bounds.Width - 7, EvDrawItems.Bounds.Height)

                Dim CalcText As Point

                CalcText.X = CInt(EvDrawItems.Bounds.Width / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Width / 2)
                CalcText.Y = CInt(EvDrawItems.Bounds.Height / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Height / 2)

                EvDrawItems.Graphics.DrawString(Mi.Text, m_Font, New Drawing.SolidBrush(Color.Black), EvDrawItems.Bounds.Left + CalcText.X + 3, EvDrawItems.Bounds.Top + CalcText.Y, StringF)
            Else
                Dim StringF As New StringFormat 'Used for setting the String Props for MenuItems
                StringF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show 'Set the Hotkey Prefix to Show.
                StringF.SetTabStops(30, New Single() {0})
                ' The extra pixel of width also covers the column just right of the bounds.
                EvDrawItems.Graphics.FillRectangle(Drawing.SystemBrushes.Control, EvDrawItems.Bounds.X, EvDrawItems.Bounds.Y, EvDrawItems.Bounds.Width + 1, EvDrawItems.Bounds.Height)
                Dim CalcText As Point
                CalcText.X = CInt(EvDrawItems.Bounds.Width / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Width / 2)
                CalcText.Y = CInt(EvDrawItems.Bounds.Height / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Height / 2)
                EvDrawItems.Graphics.DrawString(Mi.Text, m_Font, New Drawing.SolidBrush(Color.Black), EvDrawItems.Bounds.Left + CalcText.X + 3, EvDrawItems.Bounds.Top + CalcText.Y, StringF)
            End If
        End If
    End Sub


    Public Sub MeasureItem(ByVal EvMeasureItem As MeasureItemEventArgs, ByVal Mi As MenuItem)

        Dim StringF As New StringFormat    'Used for setting the String Props for MenuItems
        Dim MainM As Menu = Mi.GetMainMenu()

        If Mi.Parent IsNot MainM Then
            ''If the MenuItem was not added to the MainMenu control itself,..
            ''you know the MenuItem is put in a Sub/Popup Menu

            Mi.OwnerDraw = True
            ' size for 'popupmenu items'
            If GetRealText(Mi) = "-" Then
                'This is to adjust (decrease) the height of the dashed line in a menu

                EvMeasureItem.ItemHeight = MenuSeperaterHeight
            Else
                ' 23 matches the sidebar width. The icon centring and the 18-pixel check box
                ' assume this height.
                EvMeasureItem.ItemHeight = 23

            End If
            StringF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show       'Set the Hotkey Prefix to Show.
            ' Width is text + 23 sidebar + padding: 5 without a shortcut, 35 with one. An 80-pixel
            ' text gives 108 or 138. A layout width of 10000 keeps the text on one line.
            If Not Mi.ShowShortcut Then
                ' shortcuts and stuff
                EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, StringF).Width) + 23 + 5
                ' if no shortcuts
            Else
                If Mi.Shortcut <> Shortcut.None Then
                    EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, StringF).Width) + 23 + 35
                    'as if ther is a shortcut disabled
                Else
                    EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, StringF).Width) + 23 + 5
                    'as if there is no shortcut (enabled)
                End If
            End If
            StringF.Dispose()
            StringF = Nothing
        Else
            ''Code for 1st level MainMenu ITEMS...
            Mi.OwnerDraw = True
            ' Top-level items are measured with a fixed height of 9.
            EvMeasureItem.ItemHeight = 9
            ' StringF has no HotkeyPrefix set on this branch, so an "&" is measured as a visible
            ' character. The "_" prefix adds about one character of padding before the 2 is taken
            ' off.
            EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString("_" + GetRealText(Mi), m_Font, 10000, StringF).Width) - 2
            StringF.Dispose()
            StringF = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Any pixel that is not fully transparent becomes black at alpha 80. The argument itself is
    ''' changed and returned.
    ''' </summary>
    Private Function makeShadow(ByVal ShadowFor As Drawing.Bitmap) As Bitmap
        Dim Xloc As Integer, Yloc As Integer
        Dim PixColor As Color
        For Xloc = 0 To ShadowFor.Width - 1
            For Yloc = 0 To ShadowFor.Height - 1
                PixColor = ShadowFor.GetPixel(Xloc, Yloc)
                If PixColor.A <> 0 Then
                    ShadowFor.SetPixel(Xloc, Yloc, Color.FromArgb(80, 0, 0, 0))
                End If
            Next
        Next
        Return ShadowFor

    End Function

    Public Function GetRealText(ByVal Mi As MenuItem) As String
        'get the text of the menu item
        Dim str As String
        str = Mi.Text
        ' The Shortcut value is cast to Keys so the converter gives a key name such as "Ctrl+S",
        ' after a tab.
        If Mi.ShowShortcut And Mi.Shortcut <> Shortcut.None Then
            Dim MyKey As Keys = CType(Mi.Shortcut, Keys)
            str = str & vbTab & TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(MyKey)
            '(Shortcat shows its number value as string! to fix this, push the Shortcut in
            'a Key Structure and convert it to string.)

        End If
        Return str
    End Function

    ''' <summary>
    ''' The work is done on a new Bitmap and that copy is returned. Only fully opaque pixels are
    ''' changed: dark ones (brightness &lt; 0.75) take Clr, and light ones become transparent.
    ''' </summary>
    Public Function CreateDisabledImage(ByRef Img As Image, ByVal Clr As Color, ByVal EmbossClr As Color) As Image
        ' Input: A 16x16 32 Bit Image and two colors.
        ' Output: A 16x16 32 Bit Image white on bottom right corner and the Clr color all over the rest of the image

        Dim OrigBmp As New Bitmap(Img)
        Dim X As Integer
        Dim Y As Integer
        Dim FromClr As Color
        Dim ToClr As Color

        ' Scanning runs from bottom-right to top-left, so the emboss pixels written at X+1 and Y+1
        ' are already visited and are not recoloured.
        For X = OrigBmp.Width - 1 To 0 Step -1
            For Y = OrigBmp.Height - 1 To 0 Step -1
                If OrigBmp.GetPixel(X, Y).A = 255 Then
                    ToClr = OrigBmp.GetPixel(X, Y)
                    If ToClr.GetBrightness < 0.75 Then
                        'For Color not similair in Hue
                        If Clr.GetHue <> EmbossClr.GetHue Then
                            ' Emboss colour goes only onto fully transparent neighbours, and never
                            ' into the last column or last row.
                            If X + 1 < OrigBmp.Width - 1 Then
                                FromClr = OrigBmp.GetPixel(X + 1, Y)
                                If FromClr.A = 0 Then
                                    OrigBmp.SetPixel(X + 1, Y, EmbossClr)
                                End If
                            End If


                            If Y + 1 < OrigBmp.Height - 1 Then
                                FromClr = OrigBmp.GetPixel(X, Y + 1)
                                If FromClr.A = 0 Then
                                    OrigBmp.SetPixel(X, Y + 1, EmbossClr)
                                End If
                            End If


                            If X + 1 < OrigBmp.Width - 1 And Y + 1 < OrigBmp.Height - 1 Then
                                FromClr = OrigBmp.GetPixel(X + 1, Y + 1)
                                If FromClr.A = 0 Then
                                    OrigBmp.SetPixel(X + 1, Y + 1, EmbossClr)
                                End If
                            End If
                        End If
                        OrigBmp.SetPixel(X, Y, Clr)
                    Else
                        OrigBmp.SetPixel(X, Y, Color.FromArgb(0, 0, 0, 0))
                    End If
                End If
            Next
        Next

        Return OrigBmp
    End Function

    ''' <summary>
    ''' Returns a new Bitmap where fully opaque pixels drop to alpha 175. Partly transparent pixels
    ''' are left as they are.
    ''' </summary>
    Public Function CreateHazyImage(ByRef Img As Image) As Image
        ' Input: A 16x16 32 Bit Image.
        ' Output: A 16x16 32 Bit Image.

        Dim OrigBmp As New Bitmap(Img)
        Dim X As Integer
        Dim Y As Integer
        Dim TempClr As Color
        For X = OrigBmp.Width - 1 To 0 Step -1
            For Y = OrigBmp.Height - 1 To 0 Step -1
                TempClr = OrigBmp.GetPixel(X, Y)
                If TempClr.A = 255 Then
                    OrigBmp.SetPixel(X, Y, Color.FromArgb(175, TempClr.R, TempClr.G, TempClr.B))
                End If
            Next
        Next
        Return OrigBmp
    End Function

End Module
