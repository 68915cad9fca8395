<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenDataBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("TB")
        Dim kHelp As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim kCancel As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kCancel")
        Dim kOK As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kOK")
        Dim kHelp1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim kCancel1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kCancel")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim kOK1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kOK")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Frame17 = New System.Windows.Forms.GroupBox
        Me.txtSQLUserPwd = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtSQLUserID = New System.Windows.Forms.TextBox
        Me.cmbDatabase = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtServerName = New System.Windows.Forms.TextBox
        Me.lblServerName = New System.Windows.Forms.Label
        Me.chkUseWinAuth = New System.Windows.Forms.CheckBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblConBQ = New System.Windows.Forms.Label
        Me.lblLastLogin = New System.Windows.Forms.Label
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Frame17.SuspendLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.Color.Transparent
        Me.Frame17.Controls.Add(Me.txtSQLUserPwd)
        Me.Frame17.Controls.Add(Me.Label33)
        Me.Frame17.Controls.Add(Me.txtSQLUserID)
        Me.Frame17.Controls.Add(Me.cmbDatabase)
        Me.Frame17.Controls.Add(Me.Label24)
        Me.Frame17.Controls.Add(Me.txtServerName)
        Me.Frame17.Controls.Add(Me.lblServerName)
        Me.Frame17.Controls.Add(Me.chkUseWinAuth)
        Me.Frame17.Controls.Add(Me.Label32)
        Me.Frame17.Controls.Add(Me.lblConBQ)
        Me.Frame17.Controls.Add(Me.lblLastLogin)
        Me.Frame17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame17.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame17.Location = New System.Drawing.Point(2, 4)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(400, 182)
        Me.Frame17.TabIndex = 5
        Me.Frame17.TabStop = False
        Me.Frame17.Text = "Database Info"
        '
        'txtSQLUserPwd
        '
        Me.txtSQLUserPwd.AcceptsReturn = True
        Me.txtSQLUserPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserPwd.Location = New System.Drawing.Point(133, 76)
        Me.txtSQLUserPwd.MaxLength = 0
        Me.txtSQLUserPwd.Name = "txtSQLUserPwd"
        Me.txtSQLUserPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLUserPwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLUserPwd.Size = New System.Drawing.Size(249, 20)
        Me.txtSQLUserPwd.TabIndex = 186
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(20, 49)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(110, 16)
        Me.Label33.TabIndex = 191
        Me.Label33.Text = "User ID: "
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSQLUserID
        '
        Me.txtSQLUserID.AcceptsReturn = True
        Me.txtSQLUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLUserID.Location = New System.Drawing.Point(133, 47)
        Me.txtSQLUserID.MaxLength = 0
        Me.txtSQLUserID.Name = "txtSQLUserID"
        Me.txtSQLUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLUserID.Size = New System.Drawing.Size(249, 20)
        Me.txtSQLUserID.TabIndex = 185
        '
        'cmbDatabase
        '
        Me.cmbDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDatabase.Location = New System.Drawing.Point(133, 105)
        Me.cmbDatabase.Name = "cmbDatabase"
        Me.cmbDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDatabase.Size = New System.Drawing.Size(249, 21)
        Me.cmbDatabase.TabIndex = 187
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(20, 107)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(110, 16)
        Me.Label24.TabIndex = 189
        Me.Label24.Text = "Database:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtServerName
        '
        Me.txtServerName.AcceptsReturn = True
        Me.txtServerName.BackColor = System.Drawing.SystemColors.Window
        Me.txtServerName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtServerName.Location = New System.Drawing.Point(133, 18)
        Me.txtServerName.MaxLength = 0
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtServerName.Size = New System.Drawing.Size(249, 20)
        Me.txtServerName.TabIndex = 184
        '
        'lblServerName
        '
        Me.lblServerName.BackColor = System.Drawing.Color.Transparent
        Me.lblServerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblServerName.Location = New System.Drawing.Point(20, 20)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblServerName.Size = New System.Drawing.Size(110, 16)
        Me.lblServerName.TabIndex = 190
        Me.lblServerName.Text = "Server Name:"
        Me.lblServerName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkUseWinAuth
        '
        Me.chkUseWinAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseWinAuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseWinAuth.Location = New System.Drawing.Point(133, 137)
        Me.chkUseWinAuth.Name = "chkUseWinAuth"
        Me.chkUseWinAuth.Size = New System.Drawing.Size(168, 16)
        Me.chkUseWinAuth.TabIndex = 188
        Me.chkUseWinAuth.Text = "Use Windows Authentication"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(20, 78)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(110, 16)
        Me.Label32.TabIndex = 192
        Me.Label32.Text = "Password: "
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConBQ
        '
        Me.lblConBQ.BackColor = System.Drawing.Color.Transparent
        Me.lblConBQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConBQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblConBQ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConBQ.Location = New System.Drawing.Point(147, 157)
        Me.lblConBQ.Name = "lblConBQ"
        Me.lblConBQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConBQ.Size = New System.Drawing.Size(35, 19)
        Me.lblConBQ.TabIndex = 109
        Me.lblConBQ.Text = "0"
        '
        'lblLastLogin
        '
        Me.lblLastLogin.BackColor = System.Drawing.Color.Transparent
        Me.lblLastLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastLogin.Location = New System.Drawing.Point(10, 156)
        Me.lblLastLogin.Name = "lblLastLogin"
        Me.lblLastLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastLogin.Size = New System.Drawing.Size(131, 20)
        Me.lblLastLogin.TabIndex = 105
        Me.lblLastLogin.Text = "Open Connections = "
        Me.lblLastLogin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TB
        '
        Me.TB.DesignerFlags = 0
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.ImageSizeLarge = New System.Drawing.Size(24, 24)
        Me.TB.LockToolbars = True
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        UltraToolbar1.DockedRow = 0
        kCancel.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelp, kCancel, kOK})
        UltraToolbar1.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TB.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.CaptionPlacement = CType(4, Infragistics.Win.TextPlacement)
        Me.TB.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.ToolDisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance1.Image = My.Resources.Resources.Help
        kHelp1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        kHelp1.SharedPropsInternal.Caption = "&Help"
        Appearance2.Image = My.Resources.Resources.Cancele
        kCancel1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        kCancel1.SharedPropsInternal.Caption = "C&ancel"
        Appearance3.Image = My.Resources.Resources.oK
        kOK1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        kOK1.SharedPropsInternal.Caption = "&OK"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelp1, kCancel1, kOK1})
        Me.TB.UseLargeImagesOnToolbar = True
        '
        '_frmOpenDataBase_Toolbars_Dock_Area_Left
        '
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.Name = "_frmOpenDataBase_Toolbars_Dock_Area_Left"
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 189)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        '_frmOpenDataBase_Toolbars_Dock_Area_Right
        '
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(406, 0)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.Name = "_frmOpenDataBase_Toolbars_Dock_Area_Right"
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 189)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmOpenDataBase_Toolbars_Dock_Area_Top
        '
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.Name = "_frmOpenDataBase_Toolbars_Dock_Area_Top"
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(406, 0)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmOpenDataBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 189)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.Name = "_frmOpenDataBase_Toolbars_Dock_Area_Bottom"
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(406, 36)
        Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'frmOpenDataBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(406, 225)
        Me.Controls.Add(Me.Frame17)
        Me.Controls.Add(Me._frmOpenDataBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOpenDataBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOpenDataBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOpenDataBase_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOpenDataBase"
        Me.ShowIcon = False
        Me.Text = "Open BillQuick Database"
        Me.Frame17.ResumeLayout(False)
        Me.Frame17.PerformLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame17 As System.Windows.Forms.GroupBox
    Public WithEvents lblConBQ As System.Windows.Forms.Label
    Public WithEvents lblLastLogin As System.Windows.Forms.Label
    Public WithEvents txtSQLUserPwd As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents txtSQLUserID As System.Windows.Forms.TextBox
    Public WithEvents cmbDatabase As System.Windows.Forms.ComboBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents txtServerName As System.Windows.Forms.TextBox
    Public WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents chkUseWinAuth As System.Windows.Forms.CheckBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmOpenDataBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmOpenDataBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmOpenDataBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmOpenDataBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
