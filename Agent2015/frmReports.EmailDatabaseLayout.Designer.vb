Partial Class frmReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        '
        'Label17
        '
        Me.Label17.Text = "Process on :"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(304, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 158
        Me.Label18.Text = "Frequency :"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbPrinterName
        '
        Me.cmbPrinterName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPrinterName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbPrinterName.Location = New System.Drawing.Point(-166, 160)
        Me.cmbPrinterName.Name = "cmbPrinterName"
        Me.cmbPrinterName.Size = New System.Drawing.Size(116, 20)
        Me.cmbPrinterName.TabIndex = 157
        Me.cmbPrinterName.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbPrinterName.Visible = False
        '
        'Frame4
        '
        Me.Frame4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.cmbEmpTitles)
        Me.Frame4.Controls.Add(Me.cmbClientGps)
        Me.Frame4.Controls.Add(Me.cmbEmpGps)
        Me.Frame4.Controls.Add(Me.txtEmailbody)
        Me.Frame4.Controls.Add(Me.txtEmailTitles)
        Me.Frame4.Controls.Add(Me.txtEmailClientGps)
        Me.Frame4.Controls.Add(Me.txtEmailEmpGps)
        Me.Frame4.Controls.Add(Me.txtEmailAddresses)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.Label16)
        Me.Frame4.Controls.Add(Me.chktitle)
        Me.Frame4.Controls.Add(Me.chkClientGps)
        Me.Frame4.Controls.Add(Me.chkEmpGps)
        Me.Frame4.Controls.Add(Me.chkEmail)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame4.Location = New System.Drawing.Point(6, 187)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(624, 318)
        Me.Frame4.TabIndex = 158
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Email this memorized report to"
        '
        'cmbEmpTitles
        '
        Me.cmbEmpTitles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.White
        Me.cmbEmpTitles.Appearance = Appearance12
        Me.cmbEmpTitles.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbEmpTitles.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.cmbEmpTitles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpTitles.Location = New System.Drawing.Point(460, 108)
        Me.cmbEmpTitles.Name = "cmbEmpTitles"
        Me.cmbEmpTitles.Size = New System.Drawing.Size(156, 20)
        Me.cmbEmpTitles.TabIndex = 73
        '
        'cmbClientGps
        '
        Me.cmbClientGps.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.BackColor = System.Drawing.Color.White
        Me.cmbClientGps.Appearance = Appearance15
        Me.cmbClientGps.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbClientGps.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.cmbClientGps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbClientGps.Location = New System.Drawing.Point(460, 82)
        Me.cmbClientGps.Name = "cmbClientGps"
        Me.cmbClientGps.Size = New System.Drawing.Size(156, 20)
        Me.cmbClientGps.TabIndex = 70
        '
        'cmbEmpGps
        '
        Me.cmbEmpGps.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.BackColor = System.Drawing.Color.White
        Me.cmbEmpGps.Appearance = Appearance16
        Me.cmbEmpGps.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbEmpGps.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.cmbEmpGps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpGps.Location = New System.Drawing.Point(460, 56)
        Me.cmbEmpGps.Name = "cmbEmpGps"
        Me.cmbEmpGps.Size = New System.Drawing.Size(156, 20)
        Me.cmbEmpGps.TabIndex = 67
        '
        'txtEmailbody
        '
        Me.txtEmailbody.AcceptsReturn = True
        Me.txtEmailbody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailbody.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailbody.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailbody.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailbody.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailbody.Location = New System.Drawing.Point(8, 161)
        Me.txtEmailbody.MaxLength = 0
        Me.txtEmailbody.Multiline = True
        Me.txtEmailbody.Name = "txtEmailbody"
        Me.txtEmailbody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailbody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmailbody.Size = New System.Drawing.Size(604, 147)
        Me.txtEmailbody.TabIndex = 74
        '
        'txtEmailTitles
        '
        Me.txtEmailTitles.AcceptsReturn = True
        Me.txtEmailTitles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailTitles.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailTitles.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailTitles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailTitles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailTitles.Location = New System.Drawing.Point(154, 108)
        Me.txtEmailTitles.MaxLength = 0
        Me.txtEmailTitles.Name = "txtEmailTitles"
        Me.txtEmailTitles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailTitles.Size = New System.Drawing.Size(286, 20)
        Me.txtEmailTitles.TabIndex = 72
        '
        'txtEmailClientGps
        '
        Me.txtEmailClientGps.AcceptsReturn = True
        Me.txtEmailClientGps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailClientGps.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailClientGps.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailClientGps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailClientGps.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailClientGps.Location = New System.Drawing.Point(154, 82)
        Me.txtEmailClientGps.MaxLength = 0
        Me.txtEmailClientGps.Name = "txtEmailClientGps"
        Me.txtEmailClientGps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailClientGps.Size = New System.Drawing.Size(286, 20)
        Me.txtEmailClientGps.TabIndex = 69
        '
        'txtEmailEmpGps
        '
        Me.txtEmailEmpGps.AcceptsReturn = True
        Me.txtEmailEmpGps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailEmpGps.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailEmpGps.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailEmpGps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailEmpGps.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailEmpGps.Location = New System.Drawing.Point(154, 56)
        Me.txtEmailEmpGps.MaxLength = 0
        Me.txtEmailEmpGps.Name = "txtEmailEmpGps"
        Me.txtEmailEmpGps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailEmpGps.Size = New System.Drawing.Size(286, 20)
        Me.txtEmailEmpGps.TabIndex = 66
        '
        'txtEmailAddresses
        '
        Me.txtEmailAddresses.AcceptsReturn = True
        Me.txtEmailAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailAddresses.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailAddresses.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailAddresses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddresses.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailAddresses.Location = New System.Drawing.Point(154, 30)
        Me.txtEmailAddresses.MaxLength = 0
        Me.txtEmailAddresses.Multiline = True
        Me.txtEmailAddresses.Name = "txtEmailAddresses"
        Me.txtEmailAddresses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailAddresses.Size = New System.Drawing.Size(462, 20)
        Me.txtEmailAddresses.TabIndex = 64
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(6, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(379, 17)
        Me.Label11.TabIndex = 121
        Me.Label11.Text = "The following text will appear in the body of the email sent."
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label16.Location = New System.Drawing.Point(248, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(252, 16)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Separate multiple email addresses with a comma"
        '
        'chktitle
        '
        Me.chktitle.AutoSize = True
        Me.chktitle.BackColor = System.Drawing.Color.Transparent
        Me.chktitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chktitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chktitle.Location = New System.Drawing.Point(8, 110)
        Me.chktitle.Name = "chktitle"
        Me.chktitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chktitle.Size = New System.Drawing.Size(100, 17)
        Me.chktitle.TabIndex = 71
        Me.chktitle.Text = "Employee Titles"
        Me.chktitle.UseVisualStyleBackColor = False
        '
        'chkClientGps
        '
        Me.chkClientGps.AutoSize = True
        Me.chkClientGps.BackColor = System.Drawing.Color.Transparent
        Me.chkClientGps.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkClientGps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClientGps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClientGps.Location = New System.Drawing.Point(8, 84)
        Me.chkClientGps.Name = "chkClientGps"
        Me.chkClientGps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkClientGps.Size = New System.Drawing.Size(89, 17)
        Me.chkClientGps.TabIndex = 68
        Me.chkClientGps.Text = "Client Groups"
        Me.chkClientGps.UseVisualStyleBackColor = False
        '
        'chkEmpGps
        '
        Me.chkEmpGps.AutoSize = True
        Me.chkEmpGps.BackColor = System.Drawing.Color.Transparent
        Me.chkEmpGps.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmpGps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmpGps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmpGps.Location = New System.Drawing.Point(8, 58)
        Me.chkEmpGps.Name = "chkEmpGps"
        Me.chkEmpGps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmpGps.Size = New System.Drawing.Size(109, 17)
        Me.chkEmpGps.TabIndex = 65
        Me.chkEmpGps.Text = "Employee Groups"
        Me.chkEmpGps.UseVisualStyleBackColor = False
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmail.Location = New System.Drawing.Point(8, 32)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmail.Size = New System.Drawing.Size(102, 17)
        Me.chkEmail.TabIndex = 63
        Me.chkEmail.Text = "Email addresses"
        Me.chkEmail.UseVisualStyleBackColor = False
        '
        'UltraTabSharedControlsPage1_Fill_Panel
        '
        Me.UltraTabSharedControlsPage1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabSharedControlsPage1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabSharedControlsPage1_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabSharedControlsPage1_Fill_Panel.Name = "UltraTabSharedControlsPage1_Fill_Panel"
        Me.UltraTabSharedControlsPage1_Fill_Panel.Size = New System.Drawing.Size(634, 506)
        Me.UltraTabSharedControlsPage1_Fill_Panel.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.FrameSelectSQLDB)
        Me.UltraTabPageControl3.Controls.Add(Me.FrameSelectACCDB)
        Me.UltraTabPageControl3.Controls.Add(Me.gpSelectDBType)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(634, 506)
        '
        'FrameSelectSQLDB
        '
        Me.FrameSelectSQLDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameSelectSQLDB.BackColor = System.Drawing.Color.Transparent
        Me.FrameSelectSQLDB.Controls.Add(Me.chkUseWinAuth)
        Me.FrameSelectSQLDB.Controls.Add(Me.cmbSQLDB)
        Me.FrameSelectSQLDB.Controls.Add(Me.Label13)
        Me.FrameSelectSQLDB.Controls.Add(Me.txtSQLUserPwd)
        Me.FrameSelectSQLDB.Controls.Add(Me.txtDBSQLServerName)
        Me.FrameSelectSQLDB.Controls.Add(Me.Label12)
        Me.FrameSelectSQLDB.Controls.Add(Me.cmdApplySQLDB)
        Me.FrameSelectSQLDB.Controls.Add(Me.Label8)
        Me.FrameSelectSQLDB.Controls.Add(Me.Label10)
        Me.FrameSelectSQLDB.Controls.Add(Me.txtSQLUserID)
        Me.FrameSelectSQLDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSelectSQLDB.ForeColor = System.Drawing.Color.RoyalBlue
        Me.FrameSelectSQLDB.Location = New System.Drawing.Point(6, 250)
        Me.FrameSelectSQLDB.Name = "FrameSelectSQLDB"
        Me.FrameSelectSQLDB.Size = New System.Drawing.Size(622, 143)
        Me.FrameSelectSQLDB.TabIndex = 5
        Me.FrameSelectSQLDB.TabStop = False
        Me.FrameSelectSQLDB.Text = "Select SQL Server Database"
        '
        'chkUseWinAuth
        '
        Me.chkUseWinAuth.AutoSize = True
        Me.chkUseWinAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseWinAuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseWinAuth.Location = New System.Drawing.Point(139, 113)
        Me.chkUseWinAuth.Name = "chkUseWinAuth"
        Me.chkUseWinAuth.Size = New System.Drawing.Size(163, 17)
        Me.chkUseWinAuth.TabIndex = 177
        Me.chkUseWinAuth.Text = "Use Windows Authentication"
        '
        'cmbSQLDB
        '
        Me.cmbSQLDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSQLDB.ItemHeight = 13
        Me.cmbSQLDB.Location = New System.Drawing.Point(137, 85)
        Me.cmbSQLDB.Name = "cmbSQLDB"
        Me.cmbSQLDB.Size = New System.Drawing.Size(301, 21)
        Me.cmbSQLDB.TabIndex = 175
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(262, 60)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 175
        Me.Label13.Text = "Password :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSQLUserPwd
        '
        Me.txtSQLUserPwd.AcceptsReturn = True
        Me.txtSQLUserPwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtSQLUserPwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQLUserPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserPwd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLUserPwd.Location = New System.Drawing.Point(340, 57)
        Me.txtSQLUserPwd.MaxLength = 0
        Me.txtSQLUserPwd.Name = "txtSQLUserPwd"
        Me.txtSQLUserPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLUserPwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLUserPwd.Size = New System.Drawing.Size(97, 20)
        Me.txtSQLUserPwd.TabIndex = 174
        '
        'txtDBSQLServerName
        '
        Me.txtDBSQLServerName.AcceptsReturn = True
        Me.txtDBSQLServerName.BackColor = System.Drawing.SystemColors.Window
        Me.txtDBSQLServerName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDBSQLServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDBSQLServerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDBSQLServerName.Location = New System.Drawing.Point(137, 31)
        Me.txtDBSQLServerName.MaxLength = 0
        Me.txtDBSQLServerName.Name = "txtDBSQLServerName"
        Me.txtDBSQLServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDBSQLServerName.Size = New System.Drawing.Size(300, 20)
        Me.txtDBSQLServerName.TabIndex = 172
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(14, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(119, 18)
        Me.Label12.TabIndex = 173
        Me.Label12.Text = "Server Name :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdApplySQLDB
        '
        Me.cmdApplySQLDB.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdApplySQLDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplySQLDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplySQLDB.Image = Global.Agent2015.My.Resources.Resources.Apply
        Me.cmdApplySQLDB.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplySQLDB.Location = New System.Drawing.Point(474, 72)
        Me.cmdApplySQLDB.Name = "cmdApplySQLDB"
        Me.cmdApplySQLDB.Size = New System.Drawing.Size(75, 30)
        Me.cmdApplySQLDB.TabIndex = 176
        Me.cmdApplySQLDB.Text = "&Apply"
        Me.cmdApplySQLDB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdApplySQLDB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdApplySQLDB, "Apply database for the selected report.")
        Me.cmdApplySQLDB.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(115, 17)
        Me.Label8.TabIndex = 170
        Me.Label8.Text = "User ID :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(15, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(118, 17)
        Me.Label10.TabIndex = 169
        Me.Label10.Text = "Database Name :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSQLUserID
        '
        Me.txtSQLUserID.AcceptsReturn = True
        Me.txtSQLUserID.BackColor = System.Drawing.SystemColors.Window
        Me.txtSQLUserID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQLUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLUserID.Location = New System.Drawing.Point(137, 58)
        Me.txtSQLUserID.MaxLength = 0
        Me.txtSQLUserID.Name = "txtSQLUserID"
        Me.txtSQLUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLUserID.Size = New System.Drawing.Size(112, 20)
        Me.txtSQLUserID.TabIndex = 173
        '
        'FrameSelectACCDB
        '
        Me.FrameSelectACCDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameSelectACCDB.BackColor = System.Drawing.Color.Transparent
        Me.FrameSelectACCDB.Controls.Add(Me.ApplyAccess)
        Me.FrameSelectACCDB.Controls.Add(Me.txtPwd)
        Me.FrameSelectACCDB.Controls.Add(Me.cmdDBPath)
        Me.FrameSelectACCDB.Controls.Add(Me.txtDBName)
        Me.FrameSelectACCDB.Controls.Add(Me.Label19)
        Me.FrameSelectACCDB.Controls.Add(Me.Label15)
        Me.FrameSelectACCDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSelectACCDB.ForeColor = System.Drawing.Color.RoyalBlue
        Me.FrameSelectACCDB.Location = New System.Drawing.Point(6, 122)
        Me.FrameSelectACCDB.Name = "FrameSelectACCDB"
        Me.FrameSelectACCDB.Size = New System.Drawing.Size(622, 122)
        Me.FrameSelectACCDB.TabIndex = 4
        Me.FrameSelectACCDB.TabStop = False
        Me.FrameSelectACCDB.Text = "Select Access Database"
        '
        'ApplyAccess
        '
        Me.ApplyAccess.BackColor = System.Drawing.Color.AliceBlue
        Me.ApplyAccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyAccess.Image = Global.Agent2015.My.Resources.Resources.Apply
        Me.ApplyAccess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ApplyAccess.Location = New System.Drawing.Point(474, 68)
        Me.ApplyAccess.Name = "ApplyAccess"
        Me.ApplyAccess.Size = New System.Drawing.Size(75, 30)
        Me.ApplyAccess.TabIndex = 171
        Me.ApplyAccess.Text = "Appl&y"
        Me.ApplyAccess.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ApplyAccess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.ApplyAccess, "Apply database for the selected report.")
        Me.ApplyAccess.UseVisualStyleBackColor = False
        '
        'txtPwd
        '
        Me.txtPwd.AcceptsReturn = True
        Me.txtPwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtPwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPwd.Location = New System.Drawing.Point(137, 74)
        Me.txtPwd.MaxLength = 0
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPwd.Size = New System.Drawing.Size(301, 20)
        Me.txtPwd.TabIndex = 3
        '
        'cmdDBPath
        '
        Me.cmdDBPath.BackColor = System.Drawing.Color.Transparent
        Me.cmdDBPath.BackgroundImage = Global.Agent2015.My.Resources.Resources.Browse
        Me.cmdDBPath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdDBPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDBPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDBPath.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDBPath.Location = New System.Drawing.Point(444, 40)
        Me.cmdDBPath.Name = "cmdDBPath"
        Me.cmdDBPath.Size = New System.Drawing.Size(26, 24)
        Me.cmdDBPath.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdDBPath, "Pick database for the selected report.")
        Me.cmdDBPath.UseVisualStyleBackColor = False
        '
        'txtDBName
        '
        Me.txtDBName.AcceptsReturn = True
        Me.txtDBName.BackColor = System.Drawing.SystemColors.Window
        Me.txtDBName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDBName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDBName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDBName.Location = New System.Drawing.Point(136, 43)
        Me.txtDBName.MaxLength = 0
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDBName.Size = New System.Drawing.Size(302, 20)
        Me.txtDBName.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(21, 74)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(112, 20)
        Me.Label19.TabIndex = 170
        Me.Label19.Text = "Password :"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(11, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(122, 17)
        Me.Label15.TabIndex = 169
        Me.Label15.Text = "Database Name :"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gpSelectDBType
        '
        Me.gpSelectDBType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpSelectDBType.BackColor = System.Drawing.Color.Transparent
        Me.gpSelectDBType.Controls.Add(Me.rbUseBQAccessDB)
        Me.gpSelectDBType.Controls.Add(Me.rbUseSQLDB)
        Me.gpSelectDBType.Controls.Add(Me.rbUseAccessDB)
        Me.gpSelectDBType.Controls.Add(Me.rbUseBQSQLDB)
        Me.gpSelectDBType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpSelectDBType.ForeColor = System.Drawing.Color.RoyalBlue
        Me.gpSelectDBType.Location = New System.Drawing.Point(6, 12)
        Me.gpSelectDBType.Name = "gpSelectDBType"
        Me.gpSelectDBType.Size = New System.Drawing.Size(622, 106)
        Me.gpSelectDBType.TabIndex = 3
        Me.gpSelectDBType.TabStop = False
        Me.gpSelectDBType.Text = "Database Type"
        '
        'rbUseBQAccessDB
        '
        Me.rbUseBQAccessDB.AutoSize = True
        Me.rbUseBQAccessDB.Checked = True
        Me.rbUseBQAccessDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUseBQAccessDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbUseBQAccessDB.Location = New System.Drawing.Point(107, 32)
        Me.rbUseBQAccessDB.Name = "rbUseBQAccessDB"
        Me.rbUseBQAccessDB.Size = New System.Drawing.Size(112, 17)
        Me.rbUseBQAccessDB.TabIndex = 0
        Me.rbUseBQAccessDB.TabStop = True
        Me.rbUseBQAccessDB.Text = "BillQuick Standard"
        '
        'rbUseSQLDB
        '
        Me.rbUseSQLDB.AutoSize = True
        Me.rbUseSQLDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUseSQLDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbUseSQLDB.Location = New System.Drawing.Point(304, 64)
        Me.rbUseSQLDB.Name = "rbUseSQLDB"
        Me.rbUseSQLDB.Size = New System.Drawing.Size(109, 17)
        Me.rbUseSQLDB.TabIndex = 3
        Me.rbUseSQLDB.Text = "Other SQL Server"
        '
        'rbUseAccessDB
        '
        Me.rbUseAccessDB.AutoSize = True
        Me.rbUseAccessDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUseAccessDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbUseAccessDB.Location = New System.Drawing.Point(304, 32)
        Me.rbUseAccessDB.Name = "rbUseAccessDB"
        Me.rbUseAccessDB.Size = New System.Drawing.Size(89, 17)
        Me.rbUseAccessDB.TabIndex = 2
        Me.rbUseAccessDB.Text = "Other Access"
        '
        'rbUseBQSQLDB
        '
        Me.rbUseBQSQLDB.AutoSize = True
        Me.rbUseBQSQLDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUseBQSQLDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbUseBQSQLDB.Location = New System.Drawing.Point(107, 64)
        Me.rbUseBQSQLDB.Name = "rbUseBQSQLDB"
        Me.rbUseBQSQLDB.Size = New System.Drawing.Size(124, 17)
        Me.rbUseBQSQLDB.TabIndex = 1
        Me.rbUseBQSQLDB.Text = "BillQuick SQL Server"
        '
        'chkQueryAutomate
        '
        Me.chkQueryAutomate.BackColor = System.Drawing.Color.Transparent
        Me.chkQueryAutomate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQueryAutomate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQueryAutomate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQueryAutomate.Location = New System.Drawing.Point(362, 15)
        Me.chkQueryAutomate.Name = "chkQueryAutomate"
        Me.chkQueryAutomate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQueryAutomate.Size = New System.Drawing.Size(225, 22)
        Me.chkQueryAutomate.TabIndex = 1
        Me.chkQueryAutomate.Text = "&Auto run this memorized report group"
        Me.chkQueryAutomate.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(34, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Report Group :"
        '
        'cmbQueryName
        '
        Appearance17.BackColor = System.Drawing.Color.White
        Me.cmbQueryName.Appearance = Appearance17
        Me.cmbQueryName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbQueryName.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.cmbQueryName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbQueryName.Location = New System.Drawing.Point(136, 13)
        Me.cmbQueryName.Name = "cmbQueryName"
        Me.cmbQueryName.Size = New System.Drawing.Size(219, 20)
        Me.cmbQueryName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbQueryName, "Load memorized report")
        '
        'lblClearAutoRunSetting
        '
        Me.lblClearAutoRunSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblClearAutoRunSetting.BackColor = System.Drawing.Color.Transparent
        Me.lblClearAutoRunSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClearAutoRunSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClearAutoRunSetting.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClearAutoRunSetting.Location = New System.Drawing.Point(4, 579)
        Me.lblClearAutoRunSetting.Name = "lblClearAutoRunSetting"
        Me.lblClearAutoRunSetting.Size = New System.Drawing.Size(292, 16)
        Me.lblClearAutoRunSetting.TabIndex = 80
        Me.lblClearAutoRunSetting.Text = "Click here to clear recent Auto Run report Setting..."
        Me.lblClearAutoRunSetting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblClearAutoRunSetting, resources.GetString("lblClearAutoRunSetting.ToolTip"))
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowse.BackColor = System.Drawing.Color.Ivory
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBrowse.Location = New System.Drawing.Point(171, 548)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(92, 28)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.cmdBrowse, "Load Reports from a different Folder..")
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'OleDbDataAdapter1
        '
        Me.OleDbDataAdapter1.DeleteCommand = Me.OleDbDeleteCommand1
        Me.OleDbDataAdapter1.InsertCommand = Me.OleDbInsertCommand1
        Me.OleDbDataAdapter1.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Report", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("QueryID", "QueryID"), New System.Data.Common.DataColumnMapping("GroupID", "GroupID"), New System.Data.Common.DataColumnMapping("QueryName", "QueryName"), New System.Data.Common.DataColumnMapping("QueryString", "QueryString"), New System.Data.Common.DataColumnMapping("QueryAppend", "QueryAppend"), New System.Data.Common.DataColumnMapping("QueryAutomate", "QueryAutomate"), New System.Data.Common.DataColumnMapping("Q1On", "Q1On"), New System.Data.Common.DataColumnMapping("Q1And", "Q1And"), New System.Data.Common.DataColumnMapping("Q1Field", "Q1Field"), New System.Data.Common.DataColumnMapping("Q1From", "Q1From"), New System.Data.Common.DataColumnMapping("Q1To", "Q1To"), New System.Data.Common.DataColumnMapping("Q1RangeOn", "Q1RangeOn"), New System.Data.Common.DataColumnMapping("Q1RangeType", "Q1RangeType"), New System.Data.Common.DataColumnMapping("Q2On", "Q2On"), New System.Data.Common.DataColumnMapping("Q2And", "Q2And"), New System.Data.Common.DataColumnMapping("Q2Field", "Q2Field"), New System.Data.Common.DataColumnMapping("Q2From", "Q2From"), New System.Data.Common.DataColumnMapping("Q2To", "Q2To"), New System.Data.Common.DataColumnMapping("Q2RangeOn", "Q2RangeOn"), New System.Data.Common.DataColumnMapping("Q2RangeType", "Q2RangeType"), New System.Data.Common.DataColumnMapping("Q3On", "Q3On"), New System.Data.Common.DataColumnMapping("Q4On", "Q4On"), New System.Data.Common.DataColumnMapping("Q5On", "Q5On"), New System.Data.Common.DataColumnMapping("Q6On", "Q6On"), New System.Data.Common.DataColumnMapping("Q3And", "Q3And"), New System.Data.Common.DataColumnMapping("Q4And", "Q4And"), New System.Data.Common.DataColumnMapping("Q5And", "Q5And"), New System.Data.Common.DataColumnMapping("Q6And", "Q6And"), New System.Data.Common.DataColumnMapping("Q3Field", "Q3Field"), New System.Data.Common.DataColumnMapping("Q4Field", "Q4Field"), New System.Data.Common.DataColumnMapping("Q5Field", "Q5Field"), New System.Data.Common.DataColumnMapping("Q6Field", "Q6Field"), New System.Data.Common.DataColumnMapping("Q3From", "Q3From"), New System.Data.Common.DataColumnMapping("Q4From", "Q4From"), New System.Data.Common.DataColumnMapping("Q5From", "Q5From"), New System.Data.Common.DataColumnMapping("Q6From", "Q6From"), New System.Data.Common.DataColumnMapping("Q3To", "Q3To"), New System.Data.Common.DataColumnMapping("Q4To", "Q4To"), New System.Data.Common.DataColumnMapping("Q5To", "Q5To"), New System.Data.Common.DataColumnMapping("Q6To", "Q6To"), New System.Data.Common.DataColumnMapping("QueryReportName", "QueryReportName"), New System.Data.Common.DataColumnMapping("QueryReportpath", "QueryReportpath"), New System.Data.Common.DataColumnMapping("QSAnd", "QSAnd"), New System.Data.Common.DataColumnMapping("QSon", "QSon"), New System.Data.Common.DataColumnMapping("DBName", "DBName"), New System.Data.Common.DataColumnMapping("IsBQDB", "IsBQDB"), New System.Data.Common.DataColumnMapping("DBPwd", "DBPwd"), New System.Data.Common.DataColumnMapping("DBSQLServerName", "DBSQLServerName"), New System.Data.Common.DataColumnMapping("DBSQLUserID", "DBSQLUserID"), New System.Data.Common.DataColumnMapping("UsesWinAuth", "UsesWinAuth"), New System.Data.Common.DataColumnMapping("IsInactive", "IsInactive")})})
        Me.OleDbDataAdapter1.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM Report" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE     (QueryID = ?)"
        Me.OleDbDeleteCommand1.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("QueryID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QueryID", System.Data.DataRowVersion.Original, Nothing)})
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = resources.GetString("OleDbInsertCommand1.CommandText")
        Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
    End Sub


End Class
