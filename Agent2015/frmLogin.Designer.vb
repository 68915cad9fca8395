<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLogin
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents LblDataFile As System.Windows.Forms.Label
	Friend WithEvents LblUserID As System.Windows.Forms.Label
	Friend WithEvents LblPassword As System.Windows.Forms.Label
	Friend WithEvents txtPwd As System.Windows.Forms.TextBox
	Friend WithEvents txtUserID As System.Windows.Forms.TextBox
	Friend WithEvents chkremember As System.Windows.Forms.CheckBox
	Friend WithEvents cmdok As System.Windows.Forms.Button
	Friend WithEvents cmdcancel As System.Windows.Forms.Button
	Friend WithEvents cmdHelp As System.Windows.Forms.Button
	Friend WithEvents Pnl_Login As System.Windows.Forms.Panel
	Friend WithEvents LblLogin As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
		Me.LblDataFile = New System.Windows.Forms.Label
		Me.LblUserID = New System.Windows.Forms.Label
		Me.LblPassword = New System.Windows.Forms.Label
		Me.txtPwd = New System.Windows.Forms.TextBox
		Me.txtUserID = New System.Windows.Forms.TextBox
		Me.chkremember = New System.Windows.Forms.CheckBox
		Me.cmdok = New System.Windows.Forms.Button
		Me.cmdcancel = New System.Windows.Forms.Button
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.Pnl_Login = New System.Windows.Forms.Panel
		Me.LblLogin = New System.Windows.Forms.Label
		Me.Pnl_Login.SuspendLayout()
		Me.SuspendLayout()
		'
		'LblDataFile
		'
		Me.LblDataFile.BackColor = System.Drawing.Color.Transparent
		Me.LblDataFile.Location = New System.Drawing.Point(86, 9)
		Me.LblDataFile.Name = "LblDataFile"
		Me.LblDataFile.Size = New System.Drawing.Size(306, 36)
		Me.LblDataFile.TabIndex = 11
		'
		'LblUserID
		'
		Me.LblUserID.BackColor = System.Drawing.Color.Transparent
		Me.LblUserID.ForeColor = System.Drawing.Color.DimGray
		Me.LblUserID.Location = New System.Drawing.Point(8, 71)
		Me.LblUserID.Name = "LblUserID"
		Me.LblUserID.Size = New System.Drawing.Size(76, 17)
		Me.LblUserID.TabIndex = 12
		Me.LblUserID.Text = "&User ID:"
		Me.LblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'LblPassword
		'
		Me.LblPassword.BackColor = System.Drawing.Color.Transparent
		Me.LblPassword.ForeColor = System.Drawing.Color.DimGray
		Me.LblPassword.Location = New System.Drawing.Point(8, 107)
		Me.LblPassword.Name = "LblPassword"
		Me.LblPassword.Size = New System.Drawing.Size(76, 17)
		Me.LblPassword.TabIndex = 13
		Me.LblPassword.Text = "&Password:"
		Me.LblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtPwd
		'
		Me.txtPwd.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
		Me.txtPwd.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
		Me.txtPwd.ForeColor = System.Drawing.Color.DimGray
		Me.txtPwd.Location = New System.Drawing.Point(98, 112)
		Me.txtPwd.Name = "txtPwd"
		Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPwd.Size = New System.Drawing.Size(256, 15)
		Me.txtPwd.TabIndex = 15
		'
		'txtUserID
		'
		Me.txtUserID.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
		Me.txtUserID.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
		Me.txtUserID.ForeColor = System.Drawing.Color.DimGray
		Me.txtUserID.Location = New System.Drawing.Point(98, 68)
		Me.txtUserID.Multiline = True
		Me.txtUserID.Name = "txtUserID"
		Me.txtUserID.Size = New System.Drawing.Size(256, 20)
		Me.txtUserID.TabIndex = 14
		'
		'chkremember
		'
		Me.chkremember.AutoSize = True
		Me.chkremember.BackColor = System.Drawing.Color.Transparent
		Me.chkremember.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.chkremember.ForeColor = System.Drawing.Color.DimGray
		Me.chkremember.Location = New System.Drawing.Point(92, 138)
		Me.chkremember.Name = "chkremember"
		Me.chkremember.Size = New System.Drawing.Size(75, 17)
		Me.chkremember.TabIndex = 16
		Me.chkremember.Text = "Remember"
		Me.chkremember.UseVisualStyleBackColor = False
		'
		'cmdok
		'
		Me.cmdok.BackColor = System.Drawing.Color.WhiteSmoke
		Me.cmdok.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.cmdok.FlatAppearance.BorderSize = 2
		Me.cmdok.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdok.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdok.Location = New System.Drawing.Point(315, 158)
		Me.cmdok.Name = "cmdok"
		Me.cmdok.Size = New System.Drawing.Size(72, 32)
		Me.cmdok.TabIndex = 18
		Me.cmdok.Text = "&OK"
		Me.cmdok.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdok.UseVisualStyleBackColor = False
		'
		'cmdcancel
		'
		Me.cmdcancel.BackColor = System.Drawing.Color.WhiteSmoke
		Me.cmdcancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdcancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.cmdcancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdcancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdcancel.Location = New System.Drawing.Point(228, 158)
		Me.cmdcancel.Name = "cmdcancel"
		Me.cmdcancel.Size = New System.Drawing.Size(72, 32)
		Me.cmdcancel.TabIndex = 17
		Me.cmdcancel.Text = "&Cancel"
		Me.cmdcancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdcancel.UseVisualStyleBackColor = False
		'
		'cmdHelp
		'
		Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
		Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdHelp.ForeColor = System.Drawing.Color.Transparent
		Me.cmdHelp.Image = My.Resources.Resources.Help
		Me.cmdHelp.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.cmdHelp.Location = New System.Drawing.Point(377, 4)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Size = New System.Drawing.Size(36, 32)
		Me.cmdHelp.TabIndex = 19
		Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdHelp.UseVisualStyleBackColor = False
		'
		'Pnl_Login
		'
		Me.Pnl_Login.BackColor = System.Drawing.Color.Transparent
		Me.Pnl_Login.BackgroundImage = My.Resources.Resources.LoginScreen
		Me.Pnl_Login.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.Pnl_Login.Controls.Add(Me.LblLogin)
		Me.Pnl_Login.Controls.Add(Me.txtUserID)
		Me.Pnl_Login.Controls.Add(Me.cmdHelp)
		Me.Pnl_Login.Controls.Add(Me.LblUserID)
		Me.Pnl_Login.Controls.Add(Me.cmdok)
		Me.Pnl_Login.Controls.Add(Me.cmdcancel)
		Me.Pnl_Login.Controls.Add(Me.txtPwd)
		Me.Pnl_Login.Controls.Add(Me.chkremember)
		Me.Pnl_Login.Controls.Add(Me.LblPassword)
		Me.Pnl_Login.Location = New System.Drawing.Point(-3, 0)
		Me.Pnl_Login.Name = "Pnl_Login"
		Me.Pnl_Login.Size = New System.Drawing.Size(420, 210)
		Me.Pnl_Login.TabIndex = 20
		'
		'LblLogin
		'
		Me.LblLogin.BackColor = System.Drawing.Color.Transparent
		Me.LblLogin.ForeColor = System.Drawing.Color.DimGray
		Me.LblLogin.Location = New System.Drawing.Point(92, 9)
		Me.LblLogin.Name = "LblLogin"
		Me.LblLogin.Size = New System.Drawing.Size(277, 44)
		Me.LblLogin.TabIndex = 21
		Me.LblLogin.Text = "Company Name:"
		'
		'frmLogin
		'
		Me.AcceptButton = Me.cmdok
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdcancel
		Me.ClientSize = New System.Drawing.Size(412, 202)
		Me.ControlBox = False
		Me.Controls.Add(Me.Pnl_Login)
		Me.Controls.Add(Me.LblDataFile)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLogin"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Login"
		Me.Pnl_Login.ResumeLayout(False)
		Me.Pnl_Login.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
