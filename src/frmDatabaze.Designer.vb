Option Strict Off
Option Explicit On
Partial Class frmDatabaze
	'El formulario se invalida para liberar espacio
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents cmdUse As System.Windows.Forms.Button
	Public WithEvents cmdDel As System.Windows.Forms.Button
	Public WithEvents cmdNew As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lstDatabaze As System.Windows.Forms.ListBox
	Public WithEvents freDatabaze As System.Windows.Forms.GroupBox
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer
	'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
	'Se puede modificar usando el Diseñador de Windows Forms.  
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDatabaze))
        Me.cmdUse = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.freDatabaze = New System.Windows.Forms.GroupBox()
        Me.lstDatabaze = New System.Windows.Forms.ListBox()
        Me.freDatabaze.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdUse
        '
        Me.cmdUse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUse.Location = New System.Drawing.Point(144, 88)
        Me.cmdUse.Name = "cmdUse"
        Me.cmdUse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUse.Size = New System.Drawing.Size(57, 27)
        Me.cmdUse.TabIndex = 2
        Me.cmdUse.Text = "Použít"
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDel.Location = New System.Drawing.Point(144, 112)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDel.Size = New System.Drawing.Size(57, 27)
        Me.cmdDel.TabIndex = 3
        Me.cmdDel.Text = "Smazat"
        '
        'cmdNew
        '
        Me.cmdNew.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNew.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNew.Location = New System.Drawing.Point(144, 64)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNew.Size = New System.Drawing.Size(57, 27)
        Me.cmdNew.TabIndex = 4
        Me.cmdNew.Text = "Novou..."
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(144, 40)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(57, 27)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "Načíst"
        '
        'Image1
        '
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(152, 24)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(19, 18)
        Me.Image1.TabIndex = 7
        Me.Image1.TabStop = False
        Me.Image1.Visible = False
        '
        'Image2
        '
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(176, 25)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(19, 17)
        Me.Image2.TabIndex = 8
        Me.Image2.TabStop = False
        Me.Image2.Visible = False
        '
        'freDatabaze
        '
        Me.freDatabaze.BackColor = System.Drawing.SystemColors.Control
        Me.freDatabaze.Controls.Add(Me.lstDatabaze)
        Me.freDatabaze.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.freDatabaze.ForeColor = System.Drawing.SystemColors.ControlText
        Me.freDatabaze.Location = New System.Drawing.Point(8, 8)
        Me.freDatabaze.Name = "freDatabaze"
        Me.freDatabaze.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.freDatabaze.Size = New System.Drawing.Size(129, 129)
        Me.freDatabaze.TabIndex = 3
        Me.freDatabaze.TabStop = False
        Me.freDatabaze.Text = "Zvol databázi:"
        '
        'lstDatabaze
        '
        Me.lstDatabaze.BackColor = System.Drawing.SystemColors.Window
        Me.lstDatabaze.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstDatabaze.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDatabaze.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstDatabaze.ItemHeight = 14
        Me.lstDatabaze.Items.AddRange(New Object() {"12345678901234567890", "11", "22", "33", "44", "55", "66", "77"})
        Me.lstDatabaze.Location = New System.Drawing.Point(0, 16)
        Me.lstDatabaze.Name = "lstDatabaze"
        Me.lstDatabaze.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstDatabaze.Size = New System.Drawing.Size(129, 102)
        Me.lstDatabaze.TabIndex = 0
        '
        'frmDatabaze
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(210, 145)
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.cmdUse)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.freDatabaze)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.Image2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaze"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "1"
        Me.Text = "Výběr databáze"
        Me.freDatabaze.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
