Partial Class frmVyrobil
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVyrobil))
        Me.llbMail = New System.Windows.Forms.LinkLabel
        Me.llbVb = New System.Windows.Forms.LinkLabel
        Me.lblLic = New System.Windows.Forms.Label
        Me.lblFree = New System.Windows.Forms.Label
        Me.lblCop = New System.Windows.Forms.Label
        Me.lblApp = New System.Windows.Forms.Label
        Me.picLog = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'llbMail
        '
        Me.llbMail.ActiveLinkColor = System.Drawing.Color.MediumVioletRed
        Me.llbMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.llbMail.LinkColor = System.Drawing.Color.MediumPurple
        Me.llbMail.Location = New System.Drawing.Point(96, 80)
        Me.llbMail.Name = "llbMail"
        Me.llbMail.Size = New System.Drawing.Size(176, 24)
        Me.llbMail.TabIndex = 15
        Me.llbMail.TabStop = True
        Me.llbMail.Text = "mailto:author@mail.example"
        Me.llbMail.VisitedLinkColor = System.Drawing.Color.MediumSlateBlue
        '
        'llbVb
        '
        Me.llbVb.ActiveLinkColor = System.Drawing.Color.MediumVioletRed
        Me.llbVb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.llbVb.LinkColor = System.Drawing.Color.MediumPurple
        Me.llbVb.Location = New System.Drawing.Point(272, 80)
        Me.llbVb.Name = "llbVb"
        Me.llbVb.Size = New System.Drawing.Size(120, 24)
        Me.llbVb.TabIndex = 14
        Me.llbVb.TabStop = True
        Me.llbVb.Text = "http://vb.site.example"
        Me.llbVb.VisitedLinkColor = System.Drawing.Color.MediumSlateBlue
        '
        'lblLic
        '
        Me.lblLic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLic.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblLic.Location = New System.Drawing.Point(242, 48)
        Me.lblLic.Name = "lblLic"
        Me.lblLic.Size = New System.Drawing.Size(150, 24)
        Me.lblLic.TabIndex = 13
        Me.lblLic.Text = "read licence conditions."
        '
        'lblFree
        '
        Me.lblFree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFree.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblFree.Location = New System.Drawing.Point(96, 48)
        Me.lblFree.Name = "lblFree"
        Me.lblFree.Size = New System.Drawing.Size(152, 24)
        Me.lblFree.TabIndex = 11
        Me.lblFree.Text = "This product is freeware, "
        '
        'lblCop
        '
        Me.lblCop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCop.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblCop.Location = New System.Drawing.Point(96, 24)
        Me.lblCop.Name = "lblCop"
        Me.lblCop.Size = New System.Drawing.Size(288, 24)
        Me.lblCop.TabIndex = 10
        Me.lblCop.Text = "Copyright © 2003-2006 by Petr Novak. "
        '
        'lblApp
        '
        Me.lblApp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblApp.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblApp.Location = New System.Drawing.Point(96, 8)
        Me.lblApp.Name = "lblApp"
        Me.lblApp.Size = New System.Drawing.Size(296, 24)
        Me.lblApp.TabIndex = 9
        Me.lblApp.Text = "ExampleSoft   MP3 Loader   Version 3.0.1"
        '
        'picLog
        '
        Me.picLog.Image = CType(resources.GetObject("picLog.Image"), System.Drawing.Image)
        Me.picLog.Location = New System.Drawing.Point(8, 16)
        Me.picLog.Name = "picLog"
        Me.picLog.Size = New System.Drawing.Size(80, 80)
        Me.picLog.TabIndex = 12
        Me.picLog.TabStop = False
        '
        'frmVyrobil
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(394, 104)
        Me.Controls.Add(Me.llbMail)
        Me.Controls.Add(Me.llbVb)
        Me.Controls.Add(Me.lblLic)
        Me.Controls.Add(Me.lblFree)
        Me.Controls.Add(Me.lblCop)
        Me.Controls.Add(Me.lblApp)
        Me.Controls.Add(Me.picLog)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVyrobil"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "O programu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents llbMail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLic As System.Windows.Forms.Label
    Friend WithEvents lblFree As System.Windows.Forms.Label
    Friend WithEvents lblCop As System.Windows.Forms.Label
    Friend WithEvents lblApp As System.Windows.Forms.Label
    Friend WithEvents picLog As System.Windows.Forms.PictureBox
    Friend WithEvents llbVb As System.Windows.Forms.LinkLabel
#End Region 
End Class
