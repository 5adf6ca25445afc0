Partial Class frmView
	Inherits System.Windows.Forms.Form
    
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents picBox As System.Windows.Forms.PictureBox

#Region "Menu Def"
    Friend WithEvents cmuView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ciOpen As System.Windows.Forms.MenuItem
    Friend WithEvents ciLastFile As System.Windows.Forms.MenuItem
    Friend WithEvents ciSize As System.Windows.Forms.MenuItem
    Friend WithEvents ciRotate As System.Windows.Forms.MenuItem
    Friend WithEvents ciBig As System.Windows.Forms.MenuItem
    Friend WithEvents ciSmall As System.Windows.Forms.MenuItem
    Friend WithEvents ciLeft As System.Windows.Forms.MenuItem
    Friend WithEvents ciRight As System.Windows.Forms.MenuItem
    Friend WithEvents ciHor As System.Windows.Forms.MenuItem
    Friend WithEvents ciVer As System.Windows.Forms.MenuItem
    Friend WithEvents ci200 As System.Windows.Forms.MenuItem
    Friend WithEvents ci50 As System.Windows.Forms.MenuItem
    Friend WithEvents ci100 As System.Windows.Forms.MenuItem
    Friend WithEvents ciNext As System.Windows.Forms.MenuItem
    Friend WithEvents ciBack As System.Windows.Forms.MenuItem
    Friend WithEvents ciFullScreen As System.Windows.Forms.MenuItem
    Friend WithEvents ciClose As System.Windows.Forms.MenuItem
    Friend WithEvents ciScreen As System.Windows.Forms.MenuItem
#End Region

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.cmuView = New System.Windows.Forms.ContextMenu
        Me.ciNext = New System.Windows.Forms.MenuItem
        Me.ciBack = New System.Windows.Forms.MenuItem
        Me.ciOpen = New System.Windows.Forms.MenuItem
        Me.ciLastFile = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.ciSize = New System.Windows.Forms.MenuItem
        Me.ciScreen = New System.Windows.Forms.MenuItem
        Me.ciBig = New System.Windows.Forms.MenuItem
        Me.ciSmall = New System.Windows.Forms.MenuItem
        Me.ci200 = New System.Windows.Forms.MenuItem
        Me.ci100 = New System.Windows.Forms.MenuItem
        Me.ci50 = New System.Windows.Forms.MenuItem
        Me.ciRotate = New System.Windows.Forms.MenuItem
        Me.ciLeft = New System.Windows.Forms.MenuItem
        Me.ciRight = New System.Windows.Forms.MenuItem
        Me.ciHor = New System.Windows.Forms.MenuItem
        Me.ciVer = New System.Windows.Forms.MenuItem
        Me.ciFullScreen = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.ciClose = New System.Windows.Forms.MenuItem
        Me.picBox = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(48, 168)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(129, 17)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Tag = "1"
        Me.lblTitle.Text = "Label1"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmuView
        '
        Me.cmuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciNext, Me.ciBack, Me.ciOpen, Me.MenuItem7, Me.ciSize, Me.ciRotate, Me.ciFullScreen, Me.MenuItem9, Me.ciClose})
        '
        'ciNext
        '
        Me.ciNext.Index = 0
        Me.ciNext.OwnerDraw = True
        Me.ciNext.Text = "Další obrázek"
        '
        'ciBack
        '
        Me.ciBack.Index = 1
        Me.ciBack.OwnerDraw = True
        Me.ciBack.Text = "Předchozí obrázek"
        '
        'ciOpen
        '
        Me.ciOpen.Index = 2
        Me.ciOpen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciLastFile})
        Me.ciOpen.OwnerDraw = True
        Me.ciOpen.Text = "Otevřít obrázek v"
        '
        'ciLastFile
        '
        Me.ciLastFile.Index = 0
        Me.ciLastFile.Text = "programu..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'ciSize
        '
        Me.ciSize.Index = 4
        Me.ciSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciScreen, Me.ciBig, Me.ciSmall, Me.ci200, Me.ci100, Me.ci50})
        Me.ciSize.OwnerDraw = True
        Me.ciSize.Text = "Změnit velikost"
        '
        'ciScreen
        '
        Me.ciScreen.Index = 0
        Me.ciScreen.Text = "Fit to screen"
        '
        'ciBig
        '
        Me.ciBig.Index = 1
        Me.ciBig.Text = "Zvětšit"
        '
        'ciSmall
        '
        Me.ciSmall.Index = 2
        Me.ciSmall.Text = "Zmenšit"
        '
        'ci200
        '
        Me.ci200.Index = 3
        Me.ci200.Text = "200%"
        '
        'ci100
        '
        Me.ci100.Index = 4
        Me.ci100.Text = "100%"
        '
        'ci50
        '
        Me.ci50.Index = 5
        Me.ci50.Text = "50%"
        '
        'ciRotate
        '
        Me.ciRotate.Index = 5
        Me.ciRotate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciLeft, Me.ciRight, Me.ciHor, Me.ciVer})
        Me.ciRotate.OwnerDraw = True
        Me.ciRotate.Text = "Otočit obrázek"
        '
        'ciLeft
        '
        Me.ciLeft.Index = 0
        Me.ciLeft.Text = "Otočit doleva"
        '
        'ciRight
        '
        Me.ciRight.Index = 1
        Me.ciRight.Text = "Otočit doprava"
        '
        'ciHor
        '
        Me.ciHor.Index = 2
        Me.ciHor.Text = "Převrátit horizontálně"
        '
        'ciVer
        '
        Me.ciVer.Index = 3
        Me.ciVer.Text = "Převrátit vertikálně"
        '
        'ciFullScreen
        '
        Me.ciFullScreen.Index = 6
        Me.ciFullScreen.OwnerDraw = True
        Me.ciFullScreen.Text = "FullScreen                  F"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Text = "-"
        '
        'ciClose
        '
        Me.ciClose.Index = 8
        Me.ciClose.OwnerDraw = True
        Me.ciClose.Text = "Zavřít prohlížeč          Esc"
        '
        'picBox
        '
        Me.picBox.BackColor = System.Drawing.Color.Navy
        Me.picBox.ContextMenu = Me.cmuView
        Me.picBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBox.Location = New System.Drawing.Point(0, 0)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(128, 104)
        Me.picBox.TabIndex = 4
        Me.picBox.TabStop = False
        '
        'frmView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(312, 206)
        Me.ContextMenu = Me.cmuView
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.picBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmView"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Viewer"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
