Option Strict Off
Option Explicit On
Partial Class frmMain
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If frmDefInstance Is Nothing Then
			If IniDefInstance Then
				frmDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						frmDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public WithEvents lsvPics As System.Windows.Forms.ListView
	Public WithEvents chdPics As System.Windows.Forms.ColumnHeader
	Public WithEvents lsvPicsMem As System.Windows.Forms.ListView
	Public WithEvents lsvFilters As System.Windows.Forms.ListView
	Public WithEvents chdFilters As System.Windows.Forms.ColumnHeader
	Public WithEvents chdAnswers As System.Windows.Forms.ColumnHeader
	Public WithEvents gbxAnswer As System.Windows.Forms.GroupBox
	Public WithEvents cboFilter As System.Windows.Forms.ComboBox
	Public WithEvents imgView As System.Windows.Forms.PictureBox
	Public WithEvents imgMain As System.Windows.Forms.ImageList
	Friend WithEvents ofdProg As System.Windows.Forms.OpenFileDialog

#Region "Menu Def"
	Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
	Friend WithEvents mnuData As System.Windows.Forms.MenuItem
	Friend WithEvents miNew As System.Windows.Forms.MenuItem
	Friend WithEvents miLoad As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents miEnd As System.Windows.Forms.MenuItem
	Friend WithEvents mnuPics As System.Windows.Forms.MenuItem
	Friend WithEvents miAll As System.Windows.Forms.MenuItem
	Friend WithEvents miNews As System.Windows.Forms.MenuItem
	Friend WithEvents miMask As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents miModifyDirs As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFilters As System.Windows.Forms.MenuItem
	Friend WithEvents miAdd As System.Windows.Forms.MenuItem
	Friend WithEvents miRename As System.Windows.Forms.MenuItem
	Friend WithEvents miDel As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAct As System.Windows.Forms.MenuItem
	Friend WithEvents miNastavit As System.Windows.Forms.MenuItem
	Friend WithEvents miFiltrovat As System.Windows.Forms.MenuItem
	Friend WithEvents mnuLge As System.Windows.Forms.MenuItem
	Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents miTips As System.Windows.Forms.MenuItem
	Friend WithEvents miAss As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents miAbout As System.Windows.Forms.MenuItem
	Friend WithEvents cmuPics As System.Windows.Forms.ContextMenu
	Friend WithEvents ciShow As System.Windows.Forms.MenuItem
	Friend WithEvents ciOpen As System.Windows.Forms.MenuItem
	Friend WithEvents ciLastFile As System.Windows.Forms.MenuItem
	Friend WithEvents ciUseCur As System.Windows.Forms.MenuItem
	Friend WithEvents ciNone As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents ciAll As System.Windows.Forms.MenuItem
	Friend WithEvents ciNews As System.Windows.Forms.MenuItem
	Friend WithEvents ciMask As System.Windows.Forms.MenuItem
	Friend WithEvents ciModifyDirs As System.Windows.Forms.MenuItem
	Friend WithEvents cmuFilters As System.Windows.Forms.ContextMenu
	Friend WithEvents ciAdd As System.Windows.Forms.MenuItem
	Friend WithEvents ciRename As System.Windows.Forms.MenuItem
	Friend WithEvents ciDel As System.Windows.Forms.MenuItem
#End Region

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lsvPics = New System.Windows.Forms.ListView
        Me.chdPics = New System.Windows.Forms.ColumnHeader
        Me.lsvPicsMem = New System.Windows.Forms.ListView
        Me.lsvFilters = New System.Windows.Forms.ListView
        Me.chdFilters = New System.Windows.Forms.ColumnHeader
        Me.chdAnswers = New System.Windows.Forms.ColumnHeader
        Me.gbxAnswer = New System.Windows.Forms.GroupBox
        Me.cboFilter = New System.Windows.Forms.ComboBox
        Me.imgView = New System.Windows.Forms.PictureBox
        Me.imgMain = New System.Windows.Forms.ImageList(Me.components)
        Me.ofdProg = New System.Windows.Forms.OpenFileDialog
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuData = New System.Windows.Forms.MenuItem
        Me.miNew = New System.Windows.Forms.MenuItem
        Me.miLoad = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.miEnd = New System.Windows.Forms.MenuItem
        Me.mnuPics = New System.Windows.Forms.MenuItem
        Me.miAll = New System.Windows.Forms.MenuItem
        Me.miNews = New System.Windows.Forms.MenuItem
        Me.miMask = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miModifyDirs = New System.Windows.Forms.MenuItem
        Me.mnuFilters = New System.Windows.Forms.MenuItem
        Me.miAdd = New System.Windows.Forms.MenuItem
        Me.miRename = New System.Windows.Forms.MenuItem
        Me.miDel = New System.Windows.Forms.MenuItem
        Me.mnuAct = New System.Windows.Forms.MenuItem
        Me.miNastavit = New System.Windows.Forms.MenuItem
        Me.miFiltrovat = New System.Windows.Forms.MenuItem
        Me.mnuLge = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.miTips = New System.Windows.Forms.MenuItem
        Me.miAss = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.miAbout = New System.Windows.Forms.MenuItem
        Me.cmuPics = New System.Windows.Forms.ContextMenu
        Me.ciShow = New System.Windows.Forms.MenuItem
        Me.ciOpen = New System.Windows.Forms.MenuItem
        Me.ciLastFile = New System.Windows.Forms.MenuItem
        Me.ciUseCur = New System.Windows.Forms.MenuItem
        Me.ciNone = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.ciAll = New System.Windows.Forms.MenuItem
        Me.ciNews = New System.Windows.Forms.MenuItem
        Me.ciMask = New System.Windows.Forms.MenuItem
        Me.ciModifyDirs = New System.Windows.Forms.MenuItem
        Me.cmuFilters = New System.Windows.Forms.ContextMenu
        Me.ciAdd = New System.Windows.Forms.MenuItem
        Me.ciRename = New System.Windows.Forms.MenuItem
        Me.ciDel = New System.Windows.Forms.MenuItem
        Me.gbxAnswer.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuData, Me.mnuPics, Me.mnuFilters, Me.mnuAct, Me.mnuLge, Me.mnuHelp})
        '
        'mnuData
        '
        Me.mnuData.Index = 0
        Me.mnuData.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNew, Me.miLoad, Me.MenuItem1, Me.miEnd})
        Me.mnuData.OwnerDraw = True
        Me.mnuData.Text = "Databáze"
        '
        'miNew
        '
        Me.miNew.Index = 0
        Me.miNew.OwnerDraw = True
        Me.miNew.Text = "Nová..."
        '
        'miLoad
        '
        Me.miLoad.Index = 1
        Me.miLoad.OwnerDraw = True
        Me.miLoad.Text = "Načíst..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.OwnerDraw = True
        Me.MenuItem1.Text = "-"
        '
        'miEnd
        '
        Me.miEnd.Index = 3
        Me.miEnd.OwnerDraw = True
        Me.miEnd.Text = "Konec"
        '
        'mnuPics
        '
        Me.mnuPics.Index = 1
        Me.mnuPics.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAll, Me.miNews, Me.miMask, Me.MenuItem2, Me.miModifyDirs})
        Me.mnuPics.OwnerDraw = True
        Me.mnuPics.Text = "Obrázky"
        '
        'miAll
        '
        Me.miAll.Index = 0
        Me.miAll.Checked = True
        Me.miAll.OwnerDraw = True
        Me.miAll.Text = "Všechny"
        '
        'miNews
        '
        Me.miNews.Index = 1
        Me.miNews.OwnerDraw = True
        Me.miNews.Text = "Nové"
        '
        'miMask
        '
        Me.miMask.Index = 2
        Me.miMask.OwnerDraw = True
        Me.miMask.Text = "Maska..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.OwnerDraw = True
        Me.MenuItem2.Text = "-"
        '
        'miModifyDirs
        '
        Me.miModifyDirs.Index = 4
        Me.miModifyDirs.OwnerDraw = True
        Me.miModifyDirs.Text = "Složky obrázků..."
        '
        'mnuFilters
        '
        Me.mnuFilters.Index = 2
        Me.mnuFilters.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAdd, Me.miRename, Me.miDel})
        Me.mnuFilters.OwnerDraw = True
        Me.mnuFilters.Text = "Filtry"
        '
        'miAdd
        '
        Me.miAdd.Index = 0
        Me.miAdd.OwnerDraw = True
        Me.miAdd.Text = "Přidat filtr..."
        '
        'miRename
        '
        Me.miRename.Index = 1
        Me.miRename.OwnerDraw = True
        Me.miRename.Text = "Přejmenovat filtr..."
        '
        'miDel
        '
        Me.miDel.Index = 2
        Me.miDel.OwnerDraw = True
        Me.miDel.Text = "Smazat filtr"
        '
        'mnuAct
        '
        Me.mnuAct.Index = 3
        Me.mnuAct.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNastavit, Me.miFiltrovat})
        Me.mnuAct.OwnerDraw = True
        Me.mnuAct.Text = "Akce"
        '
        'miNastavit
        '
        Me.miNastavit.Index = 0
        Me.miNastavit.OwnerDraw = True
        Me.miNastavit.Text = "Nastavit"
        '
        'miFiltrovat
        '
        Me.miFiltrovat.Index = 1
        Me.miFiltrovat.OwnerDraw = True
        Me.miFiltrovat.Text = "Filtrovat"
        '
        'mnuLge
        '
        Me.mnuLge.Index = 4
        Me.mnuLge.OwnerDraw = True
        Me.mnuLge.Text = "Jazyk"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 5
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miTips, Me.miAss, Me.MenuItem3, Me.miAbout})
        Me.mnuHelp.OwnerDraw = True
        Me.mnuHelp.Text = "Nápověda"
        '
        'miTips
        '
        Me.miTips.Index = 0
        Me.miTips.OwnerDraw = True
        Me.miTips.Text = "Tipy"
        '
        'miAss
        '
        Me.miAss.Index = 1
        Me.miAss.OwnerDraw = True
        Me.miAss.Text = "Asociace souborů..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.OwnerDraw = True
        Me.MenuItem3.Text = "-"
        '
        'miAbout
        '
        Me.miAbout.Index = 3
        Me.miAbout.OwnerDraw = True
        Me.miAbout.Text = "O programu..."
        '
        'cmuPics
        '
        Me.cmuPics.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciShow, Me.ciOpen, Me.ciUseCur, Me.ciNone, Me.MenuItem4, Me.ciAll, Me.ciNews, Me.ciMask, Me.ciModifyDirs})
        '
        'ciShow
        '
        Me.ciShow.Index = 0
        Me.ciShow.OwnerDraw = True
        Me.ciShow.Text = "Zobrazit"
        '
        'ciOpen
        '
        Me.ciOpen.Index = 1
        Me.ciOpen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciLastFile})
        Me.ciOpen.OwnerDraw = True
        Me.ciOpen.Text = "Otevřít obrázek v"
        '
        'ciLastFile
        '
        Me.ciLastFile.Index = 0
        Me.ciLastFile.OwnerDraw = True
        Me.ciLastFile.Text = "programu..."
        '
        'ciUseCur
        '
        Me.ciUseCur.Index = 2
        Me.ciUseCur.OwnerDraw = True
        Me.ciUseCur.Text = "Použít jako kurzor"
        '
        'ciNone
        '
        Me.ciNone.Index = 3
        Me.ciNone.OwnerDraw = True
        Me.ciNone.Text = "Žádný kurzor"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.OwnerDraw = True
        Me.MenuItem4.Text = "-"
        '
        'ciAll
        '
        Me.ciAll.Index = 5
        Me.ciAll.Checked = True
        Me.ciAll.OwnerDraw = True
        Me.ciAll.Text = "Všechny"
        '
        'ciNews
        '
        Me.ciNews.Index = 6
        Me.ciNews.OwnerDraw = True
        Me.ciNews.Text = "Nové"
        '
        'ciMask
        '
        Me.ciMask.Index = 7
        Me.ciMask.OwnerDraw = True
        Me.ciMask.Text = "Maska..."
        '
        'ciModifyDirs
        '
        Me.ciModifyDirs.Index = 8
        Me.ciModifyDirs.OwnerDraw = True
        Me.ciModifyDirs.Text = "Složky obrázků..."
        '
        'cmuFilters
        '
        Me.cmuFilters.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ciAdd, Me.ciRename, Me.ciDel})
        '
        'ciAdd
        '
        Me.ciAdd.Index = 0
        Me.ciAdd.OwnerDraw = True
        Me.ciAdd.Text = "Přidat filtr..."
        '
        'ciRename
        '
        Me.ciRename.Index = 1
        Me.ciRename.OwnerDraw = True
        Me.ciRename.Text = "Přejmenovat filtr..."
        '
        'ciDel
        '
        Me.ciDel.Index = 2
        Me.ciDel.OwnerDraw = True
        Me.ciDel.Text = "Smazat filtr"
        '
        'lsvPics
        '
        Me.lsvPics.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvPics.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdPics})
        Me.lsvPics.ContextMenu = Me.cmuPics
        Me.lsvPics.FullRowSelect = True
        Me.lsvPics.HideSelection = False
        Me.lsvPics.Location = New System.Drawing.Point(8, 8)
        Me.lsvPics.MultiSelect = False
        Me.lsvPics.Name = "lsvPics"
        Me.lsvPics.Size = New System.Drawing.Size(297, 417)
        Me.lsvPics.TabIndex = 0
        Me.lsvPics.View = System.Windows.Forms.View.Details
        '
        'chdPics
        '
        Me.chdPics.Text = "     "
        Me.chdPics.Width = 275
        '
        'lsvPicsMem
        '
        Me.lsvPicsMem.Location = New System.Drawing.Point(0, 0)
        Me.lsvPicsMem.Name = "lsvPicsMem"
        Me.lsvPicsMem.Size = New System.Drawing.Size(8, 8)
        Me.lsvPicsMem.TabIndex = 4
        Me.lsvPicsMem.Visible = False
        '
        'lsvFilters
        '
        Me.lsvFilters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvFilters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdFilters, Me.chdAnswers})
        Me.lsvFilters.ContextMenu = Me.cmuFilters
        Me.lsvFilters.FullRowSelect = True
        Me.lsvFilters.HideSelection = False
        Me.lsvFilters.Location = New System.Drawing.Point(313, 8)
        Me.lsvFilters.MultiSelect = False
        Me.lsvFilters.Name = "lsvFilters"
        Me.lsvFilters.Size = New System.Drawing.Size(289, 161)
        Me.lsvFilters.TabIndex = 1
        Me.lsvFilters.View = System.Windows.Forms.View.Details
        '
        'chdFilters
        '
        Me.chdFilters.Text = "     "
        Me.chdFilters.Width = 140
        '
        'chdAnswers
        '
        Me.chdAnswers.Text = "Odpověď"
        Me.chdAnswers.Width = 140
        '
        'gbxAnswer
        '
        Me.gbxAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxAnswer.Controls.Add(Me.cboFilter)
        Me.gbxAnswer.Location = New System.Drawing.Point(313, 177)
        Me.gbxAnswer.Name = "gbxAnswer"
        Me.gbxAnswer.Size = New System.Drawing.Size(289, 49)
        Me.gbxAnswer.TabIndex = 2
        Me.gbxAnswer.TabStop = False
        Me.gbxAnswer.Text = "Odpověď filtru"
        '
        'cboFilter
        '
        Me.cboFilter.Location = New System.Drawing.Point(8, 18)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Size = New System.Drawing.Size(273, 22)
        Me.cboFilter.TabIndex = 0
        '
        'imgView
        '
        Me.imgView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgView.Location = New System.Drawing.Point(313, 234)
        Me.imgView.Name = "imgView"
        Me.imgView.Size = New System.Drawing.Size(289, 191)
        Me.imgView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgView.TabIndex = 3
        Me.imgView.TabStop = False
        Me.imgView.Visible = False
        '
        'imgMain
        '
        Me.imgMain.ImageSize = New System.Drawing.Size(16, 16)
        ' Blank placeholder icons of the menus (frmView draws 2 and 14 to 19).
        For iIcon As Integer = 0 To 19
            Me.imgMain.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(610, 433)
        Me.Controls.Add(Me.lsvPics)
        Me.Controls.Add(Me.lsvFilters)
        Me.Controls.Add(Me.gbxAnswer)
        Me.Controls.Add(Me.imgView)
        Me.Controls.Add(Me.lsvPicsMem)
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PhotoFilterSpace"
        Me.gbxAnswer.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
#End Region
End Class
