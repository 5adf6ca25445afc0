Partial Class frmDir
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
	Public WithEvents cmdUse As System.Windows.Forms.Button
	Public WithEvents cmdDel As System.Windows.Forms.Button
	Public WithEvents cboDirs As System.Windows.Forms.ComboBox
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Friend WithEvents fbdMain As System.Windows.Forms.FolderBrowserDialog
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdUse = New System.Windows.Forms.Button
		Me.cmdDel = New System.Windows.Forms.Button
		Me.cboDirs = New System.Windows.Forms.ComboBox
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.fbdMain = New System.Windows.Forms.FolderBrowserDialog
		Me.SuspendLayout()
		Me.cmdUse.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUse.Enabled = False
		Me.cmdUse.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdUse.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdUse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUse.Location = New System.Drawing.Point(224, 32)
		Me.cmdUse.Name = "cmdUse"
		Me.cmdUse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUse.Size = New System.Drawing.Size(81, 25)
		Me.cmdUse.TabIndex = 3
		Me.cmdUse.Text = "Použít"
		Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDel.Enabled = False
		Me.cmdDel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdDel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDel.Location = New System.Drawing.Point(112, 32)
		Me.cmdDel.Name = "cmdDel"
		Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDel.Size = New System.Drawing.Size(97, 25)
		Me.cmdDel.TabIndex = 1
		Me.cmdDel.Text = "Odstranit složku"
		Me.cboDirs.BackColor = System.Drawing.SystemColors.Window
		Me.cboDirs.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboDirs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboDirs.Enabled = False
		Me.cboDirs.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboDirs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboDirs.Location = New System.Drawing.Point(8, 8)
		Me.cboDirs.Name = "cboDirs"
		Me.cboDirs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboDirs.Size = New System.Drawing.Size(297, 22)
		Me.cboDirs.TabIndex = 2
		Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd.Location = New System.Drawing.Point(8, 32)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(97, 25)
		Me.cmdAdd.TabIndex = 0
		Me.cmdAdd.Text = "Přidat složku"
		Me.fbdMain.RootFolder = System.Environment.SpecialFolder.MyComputer
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(313, 65)
		Me.Controls.Add(cmdUse)
		Me.Controls.Add(cmdDel)
		Me.Controls.Add(cboDirs)
		Me.Controls.Add(cmdAdd)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.Location = New System.Drawing.Point(4, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDir"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Zdroj obrázků"
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
