Partial Class frmAssoc
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer
    Friend WithEvents gbxTitle As System.Windows.Forms.GroupBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents cmdVse As System.Windows.Forms.Button
    Friend WithEvents cmdNic As System.Windows.Forms.Button
    Friend WithEvents cmdUse As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lsvAss As System.Windows.Forms.ListView
    Friend WithEvents chdExt As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbxTitle = New System.Windows.Forms.GroupBox
        Me.cmdNic = New System.Windows.Forms.Button
        Me.cmdVse = New System.Windows.Forms.Button
        Me.lsvAss = New System.Windows.Forms.ListView
        Me.chdExt = New System.Windows.Forms.ColumnHeader
        Me.lblDescription = New System.Windows.Forms.Label
        Me.cmdUse = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.gbxTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxTitle
        '
        Me.gbxTitle.Controls.Add(Me.cmdNic)
        Me.gbxTitle.Controls.Add(Me.cmdVse)
        Me.gbxTitle.Controls.Add(Me.lsvAss)
        Me.gbxTitle.Controls.Add(Me.lblDescription)
        Me.gbxTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxTitle.Location = New System.Drawing.Point(8, 8)
        Me.gbxTitle.Name = "gbxTitle"
        Me.gbxTitle.Size = New System.Drawing.Size(184, 214)
        Me.gbxTitle.TabIndex = 0
        Me.gbxTitle.TabStop = False
        Me.gbxTitle.Text = "Typy obrázkových souborů"
        '
        'cmdNic
        '
        Me.cmdNic.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNic.Location = New System.Drawing.Point(120, 126)
        Me.cmdNic.Name = "cmdNic"
        Me.cmdNic.Size = New System.Drawing.Size(54, 30)
        Me.cmdNic.TabIndex = 3
        Me.cmdNic.Text = "Odebrat vše"
        '
        'cmdVse
        '
        Me.cmdVse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdVse.Location = New System.Drawing.Point(120, 90)
        Me.cmdVse.Name = "cmdVse"
        Me.cmdVse.Size = New System.Drawing.Size(54, 30)
        Me.cmdVse.TabIndex = 2
        Me.cmdVse.Text = "Vybrat vše"
        '
        'lsvAss
        '
        Me.lsvAss.CheckBoxes = True
        Me.lsvAss.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdExt})
        Me.lsvAss.FullRowSelect = True
        Me.lsvAss.GridLines = True
        Me.lsvAss.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvAss.LabelWrap = False
        Me.lsvAss.Location = New System.Drawing.Point(12, 90)
        Me.lsvAss.MultiSelect = False
        Me.lsvAss.Name = "lsvAss"
        Me.lsvAss.Size = New System.Drawing.Size(102, 114)
        Me.lsvAss.TabIndex = 1
        Me.lsvAss.View = System.Windows.Forms.View.Details
        '
        'chdExt
        '
        Me.chdExt.Text = "Extension"
        Me.chdExt.Width = 80
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 18)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(168, 72)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "V seznamu dole vyberte typy souborů, pro které chcete  použít tuto aplikaci jako v" & _
        "ýchozí k jejich otvírání, např. při dvojkliku na ně v průzkumníkovi."
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdUse
        '
        Me.cmdUse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUse.Location = New System.Drawing.Point(66, 228)
        Me.cmdUse.Name = "cmdUse"
        Me.cmdUse.Size = New System.Drawing.Size(54, 30)
        Me.cmdUse.TabIndex = 1
        Me.cmdUse.Text = "Použít"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(132, 228)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(54, 30)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Storno"
        '
        'frmAssoc
        '
        Me.AcceptButton = Me.cmdUse
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(198, 268)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdUse)
        Me.Controls.Add(Me.gbxTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssoc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Associace obrázků"
        Me.gbxTitle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
