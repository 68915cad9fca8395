Partial Class frmEmpRules
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TB_Toolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim kHelp_79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim kApply_16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kApply")
        Dim kExit_79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim Help_79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Exit_79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Apply_16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kApply")
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmpRules))
        Me.ApplyGroup = New System.Windows.Forms.RadioButton
        Me.cmbAPEmpGp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbAPEmp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.ApplyEmp = New System.Windows.Forms.RadioButton
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmEmpRules_Fill_Panel = New System.Windows.Forms.Panel
        Me.frmEmpRules_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me.Frame6 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Frame4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmbBQEmpGp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbBQEmp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optBQGroup = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.optBQEmp = New System.Windows.Forms.RadioButton
        Me.Frame3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtDailyGrace = New System.Windows.Forms.TextBox
        Me.chkRequiresSubmission = New System.Windows.Forms.CheckBox
        Me.chkEmployee = New System.Windows.Forms.CheckBox
        Me.txtWeeklyGrace = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkDaily = New System.Windows.Forms.CheckBox
        Me.chkWeekly = New System.Windows.Forms.CheckBox
        Me.Frame2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtSatHrs = New System.Windows.Forms.TextBox
        Me.chkDaySat = New System.Windows.Forms.CheckBox
        Me.lblEachDayHrs = New System.Windows.Forms.Label
        Me.txtFriHrs = New System.Windows.Forms.TextBox
        Me.chkDayFri = New System.Windows.Forms.CheckBox
        Me.chkDayMon = New System.Windows.Forms.CheckBox
        Me.txtThuHrs = New System.Windows.Forms.TextBox
        Me.chkDaySun = New System.Windows.Forms.CheckBox
        Me.txtWedHrs = New System.Windows.Forms.TextBox
        Me.txtSunHrs = New System.Windows.Forms.TextBox
        Me.txtTueHrs = New System.Windows.Forms.TextBox
        Me.chkDayTue = New System.Windows.Forms.CheckBox
        Me.txtMonHrs = New System.Windows.Forms.TextBox
        Me.chkDayWed = New System.Windows.Forms.CheckBox
        Me.chkDayThur = New System.Windows.Forms.CheckBox
        Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        CType(Me.cmbAPEmpGp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAPEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmEmpRules_Fill_Panel.SuspendLayout()
        Me.frmEmpRules_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.Frame6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame6.SuspendLayout()
        CType(Me.Frame4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.cmbBQEmpGp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBQEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        CType(Me.Frame2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ApplyGroup
        '
        Me.ApplyGroup.BackColor = System.Drawing.Color.Transparent
        Me.ApplyGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyGroup.Location = New System.Drawing.Point(21, 65)
        Me.ApplyGroup.Name = "ApplyGroup"
        Me.ApplyGroup.Size = New System.Drawing.Size(117, 24)
        Me.ApplyGroup.TabIndex = 2
        Me.ApplyGroup.Text = "Group"
        Me.ApplyGroup.UseVisualStyleBackColor = False
        '
        'cmbAPEmpGp
        '
        appearance1.BackColor = System.Drawing.Color.White
        Me.cmbAPEmpGp.Appearance = appearance1
        Me.cmbAPEmpGp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmpGp.Location = New System.Drawing.Point(142, 66)
        Me.cmbAPEmpGp.Name = "cmbAPEmpGp"
        Me.cmbAPEmpGp.Size = New System.Drawing.Size(247, 22)
        Me.cmbAPEmpGp.TabIndex = 3
        '
        'cmbAPEmp
        '
        appearance2.BackColor = System.Drawing.Color.White
        Me.cmbAPEmp.Appearance = appearance2
        Me.cmbAPEmp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmp.Location = New System.Drawing.Point(142, 35)
        Me.cmbAPEmp.Name = "cmbAPEmp"
        Me.cmbAPEmp.Size = New System.Drawing.Size(247, 22)
        Me.cmbAPEmp.TabIndex = 1
        '
        'ApplyEmp
        '
        Me.ApplyEmp.BackColor = System.Drawing.Color.Transparent
        Me.ApplyEmp.Checked = True
        Me.ApplyEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyEmp.Location = New System.Drawing.Point(21, 34)
        Me.ApplyEmp.Name = "ApplyEmp"
        Me.ApplyEmp.Size = New System.Drawing.Size(100, 24)
        Me.ApplyEmp.TabIndex = 0
        Me.ApplyEmp.TabStop = True
        Me.ApplyEmp.Text = "Employee"
        Me.ApplyEmp.UseVisualStyleBackColor = False
        '
        'TB
        '
        Me.TB.DesignerFlags = 1
        Me.TB.DockWithinContainer = Me.frmEmpRules_Fill_Panel
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.MdiMergeable = False
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        TB_Toolbar.DockedColumn = 0
        TB_Toolbar.DockedRow = 0
        TB_Toolbar.FloatingSize = New System.Drawing.Size(948, 32)
        kApply_16.InstanceProps.IsFirstInGroup = True
        kExit_79.InstanceProps.IsFirstInGroup = True
        TB_Toolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelp_79, kApply_16, kExit_79})
        TB_Toolbar.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        TB_Toolbar.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        TB_Toolbar.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        TB_Toolbar.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        TB_Toolbar.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        TB_Toolbar.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.Right
        TB_Toolbar.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        TB_Toolbar.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {TB_Toolbar})
        Me.TB.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        appearance3.Image = My.Resources.Help
        Help_79.SharedPropsInternal.AppearancesSmall.Appearance = appearance3
        Help_79.SharedPropsInternal.Caption = "&Help"
        Help_79.SharedPropsInternal.Category = "Buttons"
        Help_79.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        Help_79.SharedPropsInternal.ToolTipText = "Help"
        appearance4.Image = My.Resources.Close
        Exit_79.SharedPropsInternal.AppearancesSmall.Appearance = appearance4
        Exit_79.SharedPropsInternal.Caption = "&Close"
        Exit_79.SharedPropsInternal.Category = "Buttons"
        Exit_79.SharedPropsInternal.ToolTipText = "Exit"
        appearance5.Image = My.Resources.Apply
        Apply_16.SharedPropsInternal.AppearancesSmall.Appearance = appearance5
        Apply_16.SharedPropsInternal.Caption = "&Apply"
        Apply_16.SharedPropsInternal.Category = "Buttons"
        Apply_16.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Apply_16.SharedPropsInternal.ToolTipText = "Apply Settings"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Help_79, Exit_79, Apply_16})
        '
        'frmEmpRules_Fill_Panel
        '
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me.frmEmpRules_Fill_Panel_Fill_Panel)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmEmpRules_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmEmpRules_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmEmpRules_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmEmpRules_Fill_Panel.Name = "frmEmpRules_Fill_Panel"
        Me.frmEmpRules_Fill_Panel.Size = New System.Drawing.Size(456, 519)
        Me.frmEmpRules_Fill_Panel.TabIndex = 0
        '
        'frmEmpRules_Fill_Panel_Fill_Panel
        '
        Me.frmEmpRules_Fill_Panel_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Controls.Add(Me.Frame6)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 55)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Name = "frmEmpRules_Fill_Panel_Fill_Panel"
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(456, 464)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'Frame6
        '
        Me.Frame6.Controls.Add(Me.Frame4)
        Me.Frame6.Controls.Add(Me.Frame3)
        Me.Frame6.Controls.Add(Me.Frame2)
        Me.Frame6.Controls.Add(Me.Frame1)
        Me.Frame6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame6.Location = New System.Drawing.Point(0, 0)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(456, 464)
        Me.Frame6.TabIndex = 76
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.cmbBQEmpGp)
        Me.Frame4.Controls.Add(Me.cmbBQEmp)
        Me.Frame4.Controls.Add(Me.optBQGroup)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.Label6)
        Me.Frame4.Controls.Add(Me.optBQEmp)
        Me.Frame4.Location = New System.Drawing.Point(8, 361)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(440, 100)
        Me.Frame4.TabIndex = 3
        Me.Frame4.Text = "Copy Work Day Hours and Monitor Settings To:"
        '
        'cmbBQEmpGp
        '
        appearance6.BackColor = System.Drawing.Color.White
        Me.cmbBQEmpGp.Appearance = appearance6
        Me.cmbBQEmpGp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbBQEmpGp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBQEmpGp.Location = New System.Drawing.Point(146, 64)
        Me.cmbBQEmpGp.Name = "cmbBQEmpGp"
        Me.cmbBQEmpGp.Size = New System.Drawing.Size(167, 22)
        Me.cmbBQEmpGp.TabIndex = 30
        '
        'cmbBQEmp
        '
        appearance7.BackColor = System.Drawing.Color.White
        Me.cmbBQEmp.Appearance = appearance7
        Me.cmbBQEmp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbBQEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBQEmp.Location = New System.Drawing.Point(146, 29)
        Me.cmbBQEmp.Name = "cmbBQEmp"
        Me.cmbBQEmp.Size = New System.Drawing.Size(167, 22)
        Me.cmbBQEmp.TabIndex = 29
        '
        'optBQGroup
        '
        Me.optBQGroup.BackColor = System.Drawing.Color.Transparent
        Me.optBQGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBQGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBQGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBQGroup.Location = New System.Drawing.Point(33, 66)
        Me.optBQGroup.Name = "optBQGroup"
        Me.optBQGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBQGroup.Size = New System.Drawing.Size(106, 19)
        Me.optBQGroup.TabIndex = 15
        Me.optBQGroup.Text = "Apply to this"
        Me.optBQGroup.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(319, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(115, 24)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Employee"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(319, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(115, 24)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Employee Group"
        '
        'optBQEmp
        '
        Me.optBQEmp.BackColor = System.Drawing.Color.Transparent
        Me.optBQEmp.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBQEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBQEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBQEmp.Location = New System.Drawing.Point(33, 31)
        Me.optBQEmp.Name = "optBQEmp"
        Me.optBQEmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBQEmp.Size = New System.Drawing.Size(106, 19)
        Me.optBQEmp.TabIndex = 13
        Me.optBQEmp.Text = "Apply to this"
        Me.optBQEmp.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Label20)
        Me.Frame3.Controls.Add(Me.txtDailyGrace)
        Me.Frame3.Controls.Add(Me.chkRequiresSubmission)
        Me.Frame3.Controls.Add(Me.chkEmployee)
        Me.Frame3.Controls.Add(Me.txtWeeklyGrace)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.chkDaily)
        Me.Frame3.Controls.Add(Me.chkWeekly)
        Me.Frame3.Location = New System.Drawing.Point(8, 113)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(247, 245)
        Me.Frame3.TabIndex = 2
        Me.Frame3.Text = "Monitor Settings"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label20.Location = New System.Drawing.Point(122, 119)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(67, 13)
        Me.Label20.TabIndex = 86
        Me.Label20.Text = "Grace Hours"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDailyGrace
        '
        Me.txtDailyGrace.AcceptsReturn = True
        Me.txtDailyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtDailyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDailyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDailyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDailyGrace.Location = New System.Drawing.Point(135, 170)
        Me.txtDailyGrace.MaxLength = 3
        Me.txtDailyGrace.Name = "txtDailyGrace"
        Me.txtDailyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDailyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtDailyGrace.TabIndex = 85
        Me.txtDailyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkRequiresSubmission
        '
        Me.chkRequiresSubmission.BackColor = System.Drawing.Color.Transparent
        Me.chkRequiresSubmission.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRequiresSubmission.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequiresSubmission.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequiresSubmission.Location = New System.Drawing.Point(20, 79)
        Me.chkRequiresSubmission.Name = "chkRequiresSubmission"
        Me.chkRequiresSubmission.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRequiresSubmission.Size = New System.Drawing.Size(198, 21)
        Me.chkRequiresSubmission.TabIndex = 2
        Me.chkRequiresSubmission.Text = "Requires Submission"
        Me.chkRequiresSubmission.UseVisualStyleBackColor = False
        '
        'chkEmployee
        '
        Me.chkEmployee.BackColor = System.Drawing.Color.Transparent
        Me.chkEmployee.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmployee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmployee.Location = New System.Drawing.Point(20, 46)
        Me.chkEmployee.Name = "chkEmployee"
        Me.chkEmployee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmployee.Size = New System.Drawing.Size(198, 21)
        Me.chkEmployee.TabIndex = 2
        Me.chkEmployee.Text = "Monitor Employee's Time Card"
        Me.chkEmployee.UseVisualStyleBackColor = False
        '
        'txtWeeklyGrace
        '
        Me.txtWeeklyGrace.AcceptsReturn = True
        Me.txtWeeklyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeeklyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeeklyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeeklyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeeklyGrace.Location = New System.Drawing.Point(135, 139)
        Me.txtWeeklyGrace.MaxLength = 3
        Me.txtWeeklyGrace.Name = "txtWeeklyGrace"
        Me.txtWeeklyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeeklyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtWeeklyGrace.TabIndex = 84
        Me.txtWeeklyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(17, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Frequency:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkDaily
        '
        Me.chkDaily.BackColor = System.Drawing.Color.Transparent
        Me.chkDaily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaily.Location = New System.Drawing.Point(57, 171)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaily.Size = New System.Drawing.Size(64, 17)
        Me.chkDaily.TabIndex = 83
        Me.chkDaily.Text = "Daily"
        Me.chkDaily.UseVisualStyleBackColor = False
        '
        'chkWeekly
        '
        Me.chkWeekly.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWeekly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeekly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWeekly.Location = New System.Drawing.Point(57, 140)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWeekly.Size = New System.Drawing.Size(64, 17)
        Me.chkWeekly.TabIndex = 82
        Me.chkWeekly.Text = "Weekly"
        Me.chkWeekly.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.txtSatHrs)
        Me.Frame2.Controls.Add(Me.chkDaySat)
        Me.Frame2.Controls.Add(Me.lblEachDayHrs)
        Me.Frame2.Controls.Add(Me.txtFriHrs)
        Me.Frame2.Controls.Add(Me.chkDayFri)
        Me.Frame2.Controls.Add(Me.chkDayMon)
        Me.Frame2.Controls.Add(Me.txtThuHrs)
        Me.Frame2.Controls.Add(Me.chkDaySun)
        Me.Frame2.Controls.Add(Me.txtWedHrs)
        Me.Frame2.Controls.Add(Me.txtSunHrs)
        Me.Frame2.Controls.Add(Me.txtTueHrs)
        Me.Frame2.Controls.Add(Me.chkDayTue)
        Me.Frame2.Controls.Add(Me.txtMonHrs)
        Me.Frame2.Controls.Add(Me.chkDayWed)
        Me.Frame2.Controls.Add(Me.chkDayThur)
        Me.Frame2.Location = New System.Drawing.Point(261, 113)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(187, 245)
        Me.Frame2.TabIndex = 1
        Me.Frame2.Text = "Work Days and Hours"
        '
        'txtSatHrs
        '
        Me.txtSatHrs.AcceptsReturn = True
        Me.txtSatHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSatHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSatHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSatHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSatHrs.Location = New System.Drawing.Point(120, 215)
        Me.txtSatHrs.MaxLength = 5
        Me.txtSatHrs.Name = "txtSatHrs"
        Me.txtSatHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSatHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSatHrs.TabIndex = 64
        Me.txtSatHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDaySat
        '
        Me.chkDaySat.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySat.Location = New System.Drawing.Point(15, 217)
        Me.chkDaySat.Name = "chkDaySat"
        Me.chkDaySat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySat.Size = New System.Drawing.Size(80, 17)
        Me.chkDaySat.TabIndex = 12
        Me.chkDaySat.Text = "Saturday"
        Me.chkDaySat.UseVisualStyleBackColor = False
        '
        'lblEachDayHrs
        '
        Me.lblEachDayHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblEachDayHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEachDayHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEachDayHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEachDayHrs.Location = New System.Drawing.Point(83, 33)
        Me.lblEachDayHrs.Name = "lblEachDayHrs"
        Me.lblEachDayHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEachDayHrs.Size = New System.Drawing.Size(85, 14)
        Me.lblEachDayHrs.TabIndex = 57
        Me.lblEachDayHrs.Text = "Hours"
        Me.lblEachDayHrs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFriHrs
        '
        Me.txtFriHrs.AcceptsReturn = True
        Me.txtFriHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtFriHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFriHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFriHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFriHrs.Location = New System.Drawing.Point(120, 189)
        Me.txtFriHrs.MaxLength = 5
        Me.txtFriHrs.Name = "txtFriHrs"
        Me.txtFriHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFriHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtFriHrs.TabIndex = 63
        Me.txtFriHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDayFri
        '
        Me.chkDayFri.BackColor = System.Drawing.Color.Transparent
        Me.chkDayFri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayFri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayFri.Location = New System.Drawing.Point(15, 191)
        Me.chkDayFri.Name = "chkDayFri"
        Me.chkDayFri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayFri.Size = New System.Drawing.Size(80, 17)
        Me.chkDayFri.TabIndex = 11
        Me.chkDayFri.Text = "Friday"
        Me.chkDayFri.UseVisualStyleBackColor = False
        '
        'chkDayMon
        '
        Me.chkDayMon.BackColor = System.Drawing.Color.Transparent
        Me.chkDayMon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayMon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayMon.Location = New System.Drawing.Point(15, 87)
        Me.chkDayMon.Name = "chkDayMon"
        Me.chkDayMon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayMon.Size = New System.Drawing.Size(80, 17)
        Me.chkDayMon.TabIndex = 7
        Me.chkDayMon.Text = "Monday"
        Me.chkDayMon.UseVisualStyleBackColor = False
        '
        'txtThuHrs
        '
        Me.txtThuHrs.AcceptsReturn = True
        Me.txtThuHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtThuHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThuHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThuHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtThuHrs.Location = New System.Drawing.Point(120, 163)
        Me.txtThuHrs.MaxLength = 5
        Me.txtThuHrs.Name = "txtThuHrs"
        Me.txtThuHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThuHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtThuHrs.TabIndex = 62
        Me.txtThuHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDaySun
        '
        Me.chkDaySun.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySun.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySun.Location = New System.Drawing.Point(15, 61)
        Me.chkDaySun.Name = "chkDaySun"
        Me.chkDaySun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySun.Size = New System.Drawing.Size(80, 17)
        Me.chkDaySun.TabIndex = 6
        Me.chkDaySun.Text = "Sunday"
        Me.chkDaySun.UseVisualStyleBackColor = False
        '
        'txtWedHrs
        '
        Me.txtWedHrs.AcceptsReturn = True
        Me.txtWedHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtWedHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWedHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWedHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWedHrs.Location = New System.Drawing.Point(120, 137)
        Me.txtWedHrs.MaxLength = 5
        Me.txtWedHrs.Name = "txtWedHrs"
        Me.txtWedHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWedHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtWedHrs.TabIndex = 61
        Me.txtWedHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSunHrs
        '
        Me.txtSunHrs.AcceptsReturn = True
        Me.txtSunHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSunHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSunHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSunHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSunHrs.Location = New System.Drawing.Point(120, 59)
        Me.txtSunHrs.MaxLength = 5
        Me.txtSunHrs.Name = "txtSunHrs"
        Me.txtSunHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSunHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSunHrs.TabIndex = 58
        Me.txtSunHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTueHrs
        '
        Me.txtTueHrs.AcceptsReturn = True
        Me.txtTueHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtTueHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTueHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTueHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTueHrs.Location = New System.Drawing.Point(120, 111)
        Me.txtTueHrs.MaxLength = 5
        Me.txtTueHrs.Name = "txtTueHrs"
        Me.txtTueHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTueHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtTueHrs.TabIndex = 60
        Me.txtTueHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDayTue
        '
        Me.chkDayTue.BackColor = System.Drawing.Color.Transparent
        Me.chkDayTue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayTue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayTue.Location = New System.Drawing.Point(15, 113)
        Me.chkDayTue.Name = "chkDayTue"
        Me.chkDayTue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayTue.Size = New System.Drawing.Size(80, 17)
        Me.chkDayTue.TabIndex = 8
        Me.chkDayTue.Text = "Tuesday"
        Me.chkDayTue.UseVisualStyleBackColor = False
        '
        'txtMonHrs
        '
        Me.txtMonHrs.AcceptsReturn = True
        Me.txtMonHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonHrs.Location = New System.Drawing.Point(120, 85)
        Me.txtMonHrs.MaxLength = 5
        Me.txtMonHrs.Name = "txtMonHrs"
        Me.txtMonHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtMonHrs.TabIndex = 59
        Me.txtMonHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDayWed
        '
        Me.chkDayWed.BackColor = System.Drawing.Color.Transparent
        Me.chkDayWed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayWed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayWed.Location = New System.Drawing.Point(15, 138)
        Me.chkDayWed.Name = "chkDayWed"
        Me.chkDayWed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayWed.Size = New System.Drawing.Size(98, 18)
        Me.chkDayWed.TabIndex = 9
        Me.chkDayWed.Text = "Wednesday"
        Me.chkDayWed.UseVisualStyleBackColor = False
        '
        'chkDayThur
        '
        Me.chkDayThur.BackColor = System.Drawing.Color.Transparent
        Me.chkDayThur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayThur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayThur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayThur.Location = New System.Drawing.Point(15, 165)
        Me.chkDayThur.Name = "chkDayThur"
        Me.chkDayThur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayThur.Size = New System.Drawing.Size(80, 17)
        Me.chkDayThur.TabIndex = 10
        Me.chkDayThur.Text = "Thursday"
        Me.chkDayThur.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.ApplyGroup)
        Me.Frame1.Controls.Add(Me.cmbAPEmp)
        Me.Frame1.Controls.Add(Me.cmbAPEmpGp)
        Me.Frame1.Controls.Add(Me.ApplyEmp)
        Me.Frame1.Location = New System.Drawing.Point(8, 5)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(440, 105)
        Me.Frame1.TabIndex = 0
        Me.Frame1.Text = "Show Rules and Working Days for"
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 55)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 464)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(456, 55)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 464)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 519)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(456, 0)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(456, 55)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        'frmEmpRules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(456, 519)
        Me.Controls.Add(Me.frmEmpRules_Fill_Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEmpRules"
        Me.ShowIcon = False
        Me.Text = "Copy Settings"
        CType(Me.cmbAPEmpGp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAPEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmEmpRules_Fill_Panel.ResumeLayout(False)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.Frame6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame6.ResumeLayout(False)
        CType(Me.Frame4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.cmbBQEmpGp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBQEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.Frame2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmEmpRules_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents frmEmpRules_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Frame6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Frame2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbBQEmpGp As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbBQEmp As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents optBQGroup As System.Windows.Forms.RadioButton
    Public WithEvents optBQEmp As System.Windows.Forms.RadioButton
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblEachDayHrs As System.Windows.Forms.Label
    Public WithEvents chkDayMon As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySun As System.Windows.Forms.CheckBox
    Public WithEvents txtSunHrs As System.Windows.Forms.TextBox
    Public WithEvents txtMonHrs As System.Windows.Forms.TextBox
    Public WithEvents txtSatHrs As System.Windows.Forms.TextBox
    Public WithEvents txtFriHrs As System.Windows.Forms.TextBox
    Public WithEvents txtThuHrs As System.Windows.Forms.TextBox
    Public WithEvents txtWedHrs As System.Windows.Forms.TextBox
    Public WithEvents txtTueHrs As System.Windows.Forms.TextBox
    Public WithEvents chkDayTue As System.Windows.Forms.CheckBox
    Public WithEvents chkDayWed As System.Windows.Forms.CheckBox
    Public WithEvents chkDayThur As System.Windows.Forms.CheckBox
    Public WithEvents chkDayFri As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySat As System.Windows.Forms.CheckBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents txtDailyGrace As System.Windows.Forms.TextBox
    Public WithEvents txtWeeklyGrace As System.Windows.Forms.TextBox
    Public WithEvents chkDaily As System.Windows.Forms.CheckBox
    Public WithEvents chkWeekly As System.Windows.Forms.CheckBox
    Public WithEvents chkEmployee As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Frame4 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents chkRequiresSubmission As System.Windows.Forms.CheckBox
    Private Shared m_InitializingDefInstance As Boolean
    Private components As System.ComponentModel.IContainer
#End Region
	Friend WithEvents cmbAPEmp As Infragistics.Win.UltraWinGrid.UltraCombo
	Friend WithEvents cmbAPEmpGp As Infragistics.Win.UltraWinGrid.UltraCombo
	Friend WithEvents ApplyGroup As System.Windows.Forms.RadioButton
	Friend WithEvents ApplyEmp As System.Windows.Forms.RadioButton
End Class
