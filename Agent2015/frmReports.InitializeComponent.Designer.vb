Partial Class frmReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DropDownEditorButton4 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DropDownEditorButton3 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DropDownEditorButton2 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Grid1 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl1_Fill_Panel = New System.Windows.Forms.Panel
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me.UltraExpandableGroupBox1 = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.txtQuery = New System.Windows.Forms.TextBox
        Me.chkAppend = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.optQSo = New System.Windows.Forms.RadioButton
        Me.optQSa = New System.Windows.Forms.RadioButton
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.optRange6 = New System.Windows.Forms.RadioButton
        Me.cmbField8 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optDiscrete6 = New System.Windows.Forms.RadioButton
        Me.txtDiscrete6 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbFrom8 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbTo8 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label21 = New System.Windows.Forms.Label
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.optRange5 = New System.Windows.Forms.RadioButton
        Me.cmbField7 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optDiscrete5 = New System.Windows.Forms.RadioButton
        Me.txtDiscrete5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbFrom7 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbTo7 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chk7 = New System.Windows.Forms.CheckBox
        Me.lblGroupFilters = New System.Windows.Forms.Label
        Me.chk8 = New System.Windows.Forms.CheckBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.optRange4 = New System.Windows.Forms.RadioButton
        Me.cmbField6 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optDiscrete4 = New System.Windows.Forms.RadioButton
        Me.txtDiscrete4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbFrom6 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbTo6 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.opt7a = New System.Windows.Forms.RadioButton
        Me.opt7o = New System.Windows.Forms.RadioButton
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.optRange3 = New System.Windows.Forms.RadioButton
        Me.cmbField5 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optDiscrete3 = New System.Windows.Forms.RadioButton
        Me.txtDiscrete3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbFrom5 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbTo5 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.opt8a = New System.Windows.Forms.RadioButton
        Me.opt8o = New System.Windows.Forms.RadioButton
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.optRange2 = New System.Windows.Forms.RadioButton
        Me.optDiscrete2 = New System.Windows.Forms.RadioButton
        Me.cmbField4 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtDiscrete2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbFrom4 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbTo4 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.optRange1 = New System.Windows.Forms.RadioButton
        Me.optDiscrete1 = New System.Windows.Forms.RadioButton
        Me.txtDiscrete1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbField3 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbFrom3 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbTo3 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbDate1 = New System.Windows.Forms.ComboBox
        Me.cmbDate2 = New System.Windows.Forms.ComboBox
        Me.cmbField2 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.opt4o = New System.Windows.Forms.RadioButton
        Me.opt4a = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.opt1o = New System.Windows.Forms.RadioButton
        Me.opt1a = New System.Windows.Forms.RadioButton
        Me.dateFrom1 = New System.Windows.Forms.DateTimePicker
        Me.chk1 = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.dateTo1 = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chk3 = New System.Windows.Forms.CheckBox
        Me.chk4 = New System.Windows.Forms.CheckBox
        Me.chk5 = New System.Windows.Forms.CheckBox
        Me.chk6 = New System.Windows.Forms.CheckBox
        Me.dateFrom2 = New System.Windows.Forms.DateTimePicker
        Me.chk2 = New System.Windows.Forms.CheckBox
        Me.dateTo2 = New System.Windows.Forms.DateTimePicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.opt2o = New System.Windows.Forms.RadioButton
        Me.opt2a = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.opt3a = New System.Windows.Forms.RadioButton
        Me.opt3o = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.opt5a = New System.Windows.Forms.RadioButton
        Me.opt5o = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.opt6a = New System.Windows.Forms.RadioButton
        Me.opt6o = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbField1 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtPrinter = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.btnPrinter = New System.Windows.Forms.Button
        Me.chkInactive = New System.Windows.Forms.CheckBox
        Me.cmbStartby = New System.Windows.Forms.DateTimePicker
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmbEndby = New System.Windows.Forms.DateTimePicker
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbFreq = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbProcessOn = New System.Windows.Forms.DateTimePicker
        Me.chkPreview = New System.Windows.Forms.CheckBox
        Me.chkprint = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.cmbPrinterName = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cmbEmpTitles = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbClientGps = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbEmpGps = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtEmailbody = New System.Windows.Forms.TextBox
        Me.txtEmailTitles = New System.Windows.Forms.TextBox
        Me.txtEmailClientGps = New System.Windows.Forms.TextBox
        Me.txtEmailEmpGps = New System.Windows.Forms.TextBox
        Me.txtEmailAddresses = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.chktitle = New System.Windows.Forms.CheckBox
        Me.chkClientGps = New System.Windows.Forms.CheckBox
        Me.chkEmpGps = New System.Windows.Forms.CheckBox
        Me.chkEmail = New System.Windows.Forms.CheckBox
        Me.UltraTabSharedControlsPage1_Fill_Panel = New System.Windows.Forms.Panel
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.FrameSelectSQLDB = New System.Windows.Forms.GroupBox
        Me.chkUseWinAuth = New System.Windows.Forms.CheckBox
        Me.cmbSQLDB = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtSQLUserPwd = New System.Windows.Forms.TextBox
        Me.txtDBSQLServerName = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmdApplySQLDB = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtSQLUserID = New System.Windows.Forms.TextBox
        Me.FrameSelectACCDB = New System.Windows.Forms.GroupBox
        Me.ApplyAccess = New System.Windows.Forms.Button
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.cmdDBPath = New System.Windows.Forms.Button
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.gpSelectDBType = New System.Windows.Forms.GroupBox
        Me.rbUseBQAccessDB = New System.Windows.Forms.RadioButton
        Me.rbUseSQLDB = New System.Windows.Forms.RadioButton
        Me.rbUseAccessDB = New System.Windows.Forms.RadioButton
        Me.rbUseBQSQLDB = New System.Windows.Forms.RadioButton
        Me.chkQueryAutomate = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbQueryName = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblClearAutoRunSetting = New System.Windows.Forms.Label
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.OleDbDataAdapter1 = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
        Me.gridFileList = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.ssTab = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.frmReports_Fill_Panel = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lstRepName = New System.Windows.Forms.ListBox
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.PopReports = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReports_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReports_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReports_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReports_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl1_Fill_Panel.SuspendLayout()
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.UltraExpandableGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExpandableGroupBox1.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.cmbField8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscrete6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrom8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTo8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.cmbField7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscrete5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrom7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTo7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.cmbField6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscrete4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrom6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTo6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.cmbField5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscrete3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrom5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTo5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.cmbField4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscrete2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrom4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTo4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.txtDiscrete1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbField3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFrom3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbField2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.cmbField1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.cmbFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPrinterName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.cmbEmpTitles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClientGps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEmpGps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.FrameSelectSQLDB.SuspendLayout()
        Me.FrameSelectACCDB.SuspendLayout()
        Me.gpSelectDBType.SuspendLayout()
        CType(Me.cmbQueryName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFileList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frmReports_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PopReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.Grid1.DisplayLayout.Appearance = Appearance1
        Me.Grid1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.Grid1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.Grid1.DisplayLayout.GroupByBox.Appearance = Appearance47
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Grid1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.Grid1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.Grid1.DisplayLayout.GroupByBox.Hidden = True
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance37.BackColor2 = System.Drawing.SystemColors.Control
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance37.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Grid1.DisplayLayout.GroupByBox.PromptAppearance = Appearance37
        Me.Grid1.DisplayLayout.MaxColScrollRegions = 1
        Me.Grid1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.DisplayLayout.Override.ActiveCellAppearance = Appearance27
        Appearance41.BackColor = System.Drawing.SystemColors.Highlight
        Appearance41.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Grid1.DisplayLayout.Override.ActiveRowAppearance = Appearance41
        Me.Grid1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.Grid1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.Grid1.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Appearance51.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.Grid1.DisplayLayout.Override.CellAppearance = Appearance51
        Me.Grid1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.Grid1.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.Grid1.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance12.TextHAlignAsString = "Left"
        Me.Grid1.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.Grid1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.Grid1.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.Grid1.DisplayLayout.Override.RowAppearance = Appearance13
        Me.Grid1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Grid1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.Grid1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.Grid1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.Grid1.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.Grid1.Location = New System.Drawing.Point(579, 503)
        Me.Grid1.Margin = New System.Windows.Forms.Padding(4)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(383, 229)
        Me.Grid1.TabIndex = 516
        Me.Grid1.Text = "UltraGrid1"
        Me.Grid1.Visible = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraTabPageControl1_Fill_Panel)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(634, 506)
        '
        'UltraTabPageControl1_Fill_Panel
        '
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me.UltraTabPageControl1_Fill_Panel_Fill_Panel)
        Me.UltraTabPageControl1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl1_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1_Fill_Panel.Name = "UltraTabPageControl1_Fill_Panel"
        Me.UltraTabPageControl1_Fill_Panel.Size = New System.Drawing.Size(634, 506)
        Me.UltraTabPageControl1_Fill_Panel.TabIndex = 0
        '
        'UltraTabPageControl1_Fill_Panel_Fill_Panel
        '
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraExpandableGroupBox1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel11)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label21)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel12)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk7)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.lblGroupFilters)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk8)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel10)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel13)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel9)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel14)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel8)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel7)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.cmbDate1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.cmbDate2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.cmbField2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel4)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.dateFrom1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label3)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label4)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.dateTo1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label6)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label5)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk3)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk4)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk5)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk6)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.dateFrom2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.chk2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.dateTo2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel2)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel3)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel5)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Panel6)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.Label7)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Controls.Add(Me.cmbField1)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Name = "UltraTabPageControl1_Fill_Panel_Fill_Panel"
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(634, 506)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'UltraExpandableGroupBox1
        '
        Me.UltraExpandableGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UltraExpandableGroupBox1.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.UltraExpandableGroupBox1.Expanded = False
        Me.UltraExpandableGroupBox1.ExpandedSize = New System.Drawing.Size(595, 127)
        Me.UltraExpandableGroupBox1.Location = New System.Drawing.Point(6, 371)
        Me.UltraExpandableGroupBox1.Name = "UltraExpandableGroupBox1"
        Me.UltraExpandableGroupBox1.Size = New System.Drawing.Size(595, 21)
        Me.UltraExpandableGroupBox1.TabIndex = 65
        Me.UltraExpandableGroupBox1.Text = " Custom Query String: "
        Me.UltraExpandableGroupBox1.UseAppStyling = False
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.txtQuery)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.chkAppend)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.Label9)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.optQSo)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.optQSa)
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(589, 110)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        Me.UltraExpandableGroupBoxPanel1.Visible = False
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(154, 3)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuery.Size = New System.Drawing.Size(432, 104)
        Me.txtQuery.TabIndex = 69
        '
        'chkAppend
        '
        Me.chkAppend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAppend.BackColor = System.Drawing.Color.Transparent
        Me.chkAppend.Checked = True
        Me.chkAppend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAppend.Location = New System.Drawing.Point(5, 3)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.Size = New System.Drawing.Size(126, 34)
        Me.chkAppend.TabIndex = 66
        Me.chkAppend.Text = "Append to (E) &Query"
        Me.ToolTip1.SetToolTip(Me.chkAppend, "Add the Query Filter to Existing Filters")
        Me.chkAppend.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(40, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Query String :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optQSo
        '
        Me.optQSo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optQSo.AutoSize = True
        Me.optQSo.BackColor = System.Drawing.Color.Transparent
        Me.optQSo.Location = New System.Drawing.Point(75, 64)
        Me.optQSo.Name = "optQSo"
        Me.optQSo.Size = New System.Drawing.Size(41, 17)
        Me.optQSo.TabIndex = 68
        Me.optQSo.Text = "OR"
        Me.optQSo.UseVisualStyleBackColor = False
        '
        'optQSa
        '
        Me.optQSa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optQSa.AutoSize = True
        Me.optQSa.BackColor = System.Drawing.Color.Transparent
        Me.optQSa.Checked = True
        Me.optQSa.Location = New System.Drawing.Point(18, 64)
        Me.optQSa.Name = "optQSa"
        Me.optQSa.Size = New System.Drawing.Size(48, 17)
        Me.optQSa.TabIndex = 67
        Me.optQSa.TabStop = True
        Me.optQSa.Text = "AND"
        Me.optQSa.UseVisualStyleBackColor = False
        '
        'Panel11
        '
        Me.Panel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel11.BackColor = System.Drawing.Color.Transparent
        Me.Panel11.Controls.Add(Me.optRange6)
        Me.Panel11.Controls.Add(Me.cmbField8)
        Me.Panel11.Controls.Add(Me.optDiscrete6)
        Me.Panel11.Controls.Add(Me.txtDiscrete6)
        Me.Panel11.Controls.Add(Me.cmbFrom8)
        Me.Panel11.Controls.Add(Me.cmbTo8)
        Me.Panel11.Location = New System.Drawing.Point(102, 336)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(529, 29)
        Me.Panel11.TabIndex = 63
        '
        'optRange6
        '
        Me.optRange6.AutoSize = True
        Me.optRange6.Checked = True
        Me.optRange6.Location = New System.Drawing.Point(122, 7)
        Me.optRange6.Name = "optRange6"
        Me.optRange6.Size = New System.Drawing.Size(14, 13)
        Me.optRange6.TabIndex = 60
        Me.optRange6.TabStop = True
        '
        'cmbField8
        '
        Me.cmbField8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance54.BackColor = System.Drawing.Color.White
        Me.cmbField8.Appearance = Appearance54
        Me.cmbField8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbField8.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbField8.Location = New System.Drawing.Point(6, 5)
        Me.cmbField8.Name = "cmbField8"
        Me.cmbField8.Size = New System.Drawing.Size(105, 20)
        Me.cmbField8.TabIndex = 59
        '
        'optDiscrete6
        '
        Me.optDiscrete6.AutoSize = True
        Me.optDiscrete6.Location = New System.Drawing.Point(385, 8)
        Me.optDiscrete6.Name = "optDiscrete6"
        Me.optDiscrete6.Size = New System.Drawing.Size(14, 13)
        Me.optDiscrete6.TabIndex = 63
        Me.optDiscrete6.UseVisualStyleBackColor = True
        '
        'txtDiscrete6
        '
        Me.txtDiscrete6.AcceptsReturn = True
        Me.txtDiscrete6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DropDownEditorButton4.Control = Me.Grid1
        Me.txtDiscrete6.ButtonsRight.Add(DropDownEditorButton4)
        Me.txtDiscrete6.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.txtDiscrete6.Enabled = False
        Me.txtDiscrete6.Location = New System.Drawing.Point(406, 4)
        Me.txtDiscrete6.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDiscrete6.Name = "txtDiscrete6"
        Me.txtDiscrete6.ReadOnly = True
        Me.txtDiscrete6.Size = New System.Drawing.Size(115, 21)
        Me.txtDiscrete6.TabIndex = 64
        Me.txtDiscrete6.Text = "Select Items"
        '
        'cmbFrom8
        '
        Me.cmbFrom8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.BackColor = System.Drawing.Color.White
        Me.cmbFrom8.Appearance = Appearance8
        Me.cmbFrom8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFrom8.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbFrom8.Enabled = False
        Me.cmbFrom8.Location = New System.Drawing.Point(149, 4)
        Me.cmbFrom8.Name = "cmbFrom8"
        Me.cmbFrom8.Size = New System.Drawing.Size(105, 20)
        Me.cmbFrom8.TabIndex = 61
        '
        'cmbTo8
        '
        Me.cmbTo8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.White
        Me.cmbTo8.Appearance = Appearance11
        Me.cmbTo8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbTo8.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbTo8.Enabled = False
        Me.cmbTo8.Location = New System.Drawing.Point(270, 4)
        Me.cmbTo8.Name = "cmbTo8"
        Me.cmbTo8.Size = New System.Drawing.Size(105, 20)
        Me.cmbTo8.TabIndex = 62
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(100, 294)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(432, 2)
        Me.Label21.TabIndex = 545
        '
        'Panel12
        '
        Me.Panel12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel12.BackColor = System.Drawing.Color.Transparent
        Me.Panel12.Controls.Add(Me.optRange5)
        Me.Panel12.Controls.Add(Me.cmbField7)
        Me.Panel12.Controls.Add(Me.optDiscrete5)
        Me.Panel12.Controls.Add(Me.txtDiscrete5)
        Me.Panel12.Controls.Add(Me.cmbFrom7)
        Me.Panel12.Controls.Add(Me.cmbTo7)
        Me.Panel12.Location = New System.Drawing.Point(102, 304)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(529, 29)
        Me.Panel12.TabIndex = 64
        '
        'optRange5
        '
        Me.optRange5.AutoSize = True
        Me.optRange5.Checked = True
        Me.optRange5.Location = New System.Drawing.Point(122, 7)
        Me.optRange5.Name = "optRange5"
        Me.optRange5.Size = New System.Drawing.Size(14, 13)
        Me.optRange5.TabIndex = 52
        Me.optRange5.TabStop = True
        '
        'cmbField7
        '
        Me.cmbField7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.Color.White
        Me.cmbField7.Appearance = Appearance9
        Me.cmbField7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbField7.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbField7.Location = New System.Drawing.Point(6, 4)
        Me.cmbField7.Name = "cmbField7"
        Me.cmbField7.Size = New System.Drawing.Size(105, 20)
        Me.cmbField7.TabIndex = 51
        '
        'optDiscrete5
        '
        Me.optDiscrete5.AutoSize = True
        Me.optDiscrete5.Location = New System.Drawing.Point(385, 8)
        Me.optDiscrete5.Name = "optDiscrete5"
        Me.optDiscrete5.Size = New System.Drawing.Size(14, 13)
        Me.optDiscrete5.TabIndex = 55
        Me.optDiscrete5.UseVisualStyleBackColor = True
        '
        'txtDiscrete5
        '
        Me.txtDiscrete5.AcceptsReturn = True
        Me.txtDiscrete5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DropDownEditorButton3.Control = Me.Grid1
        Me.txtDiscrete5.ButtonsRight.Add(DropDownEditorButton3)
        Me.txtDiscrete5.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.txtDiscrete5.Enabled = False
        Me.txtDiscrete5.Location = New System.Drawing.Point(406, 4)
        Me.txtDiscrete5.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDiscrete5.Name = "txtDiscrete5"
        Me.txtDiscrete5.ReadOnly = True
        Me.txtDiscrete5.Size = New System.Drawing.Size(115, 21)
        Me.txtDiscrete5.TabIndex = 56
        Me.txtDiscrete5.Text = "Select Items"
        '
        'cmbFrom7
        '
        Me.cmbFrom7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.White
        Me.cmbFrom7.Appearance = Appearance2
        Me.cmbFrom7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFrom7.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbFrom7.Enabled = False
        Me.cmbFrom7.Location = New System.Drawing.Point(149, 4)
        Me.cmbFrom7.Name = "cmbFrom7"
        Me.cmbFrom7.Size = New System.Drawing.Size(105, 20)
        Me.cmbFrom7.TabIndex = 53
        '
        'cmbTo7
        '
        Me.cmbTo7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.White
        Me.cmbTo7.Appearance = Appearance4
        Me.cmbTo7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbTo7.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbTo7.Enabled = False
        Me.cmbTo7.Location = New System.Drawing.Point(270, 4)
        Me.cmbTo7.Name = "cmbTo7"
        Me.cmbTo7.Size = New System.Drawing.Size(105, 20)
        Me.cmbTo7.TabIndex = 54
        '
        'chk7
        '
        Me.chk7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk7.AutoSize = True
        Me.chk7.Location = New System.Drawing.Point(14, 311)
        Me.chk7.Name = "chk7"
        Me.chk7.Size = New System.Drawing.Size(15, 14)
        Me.chk7.TabIndex = 49
        '
        'lblGroupFilters
        '
        Me.lblGroupFilters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupFilters.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblGroupFilters.Location = New System.Drawing.Point(3, 286)
        Me.lblGroupFilters.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGroupFilters.Name = "lblGroupFilters"
        Me.lblGroupFilters.Size = New System.Drawing.Size(96, 17)
        Me.lblGroupFilters.TabIndex = 544
        Me.lblGroupFilters.Text = "Group Filters:"
        '
        'chk8
        '
        Me.chk8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk8.AutoSize = True
        Me.chk8.Location = New System.Drawing.Point(14, 343)
        Me.chk8.Name = "chk8"
        Me.chk8.Size = New System.Drawing.Size(15, 14)
        Me.chk8.TabIndex = 57
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.BackColor = System.Drawing.Color.Transparent
        Me.Panel10.Controls.Add(Me.optRange4)
        Me.Panel10.Controls.Add(Me.cmbField6)
        Me.Panel10.Controls.Add(Me.optDiscrete4)
        Me.Panel10.Controls.Add(Me.txtDiscrete4)
        Me.Panel10.Controls.Add(Me.cmbFrom6)
        Me.Panel10.Controls.Add(Me.cmbTo6)
        Me.Panel10.Location = New System.Drawing.Point(102, 248)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(529, 29)
        Me.Panel10.TabIndex = 53
        '
        'optRange4
        '
        Me.optRange4.AutoSize = True
        Me.optRange4.Checked = True
        Me.optRange4.Location = New System.Drawing.Point(122, 7)
        Me.optRange4.Name = "optRange4"
        Me.optRange4.Size = New System.Drawing.Size(14, 13)
        Me.optRange4.TabIndex = 44
        Me.optRange4.TabStop = True
        '
        'cmbField6
        '
        Me.cmbField6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.Color.White
        Me.cmbField6.Appearance = Appearance17
        Me.cmbField6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbField6.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbField6.Location = New System.Drawing.Point(6, 5)
        Me.cmbField6.Name = "cmbField6"
        Me.cmbField6.Size = New System.Drawing.Size(105, 20)
        Me.cmbField6.TabIndex = 43
        '
        'optDiscrete4
        '
        Me.optDiscrete4.AutoSize = True
        Me.optDiscrete4.Location = New System.Drawing.Point(385, 8)
        Me.optDiscrete4.Name = "optDiscrete4"
        Me.optDiscrete4.Size = New System.Drawing.Size(14, 13)
        Me.optDiscrete4.TabIndex = 47
        Me.optDiscrete4.UseVisualStyleBackColor = True
        '
        'txtDiscrete4
        '
        Me.txtDiscrete4.AcceptsReturn = True
        Me.txtDiscrete4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DropDownEditorButton2.Control = Me.Grid1
        Me.txtDiscrete4.ButtonsRight.Add(DropDownEditorButton2)
        Me.txtDiscrete4.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.txtDiscrete4.Enabled = False
        Me.txtDiscrete4.Location = New System.Drawing.Point(406, 4)
        Me.txtDiscrete4.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDiscrete4.Name = "txtDiscrete4"
        Me.txtDiscrete4.ReadOnly = True
        Me.txtDiscrete4.Size = New System.Drawing.Size(115, 21)
        Me.txtDiscrete4.TabIndex = 48
        Me.txtDiscrete4.Text = "Select Items"
        '
        'cmbFrom6
        '
        Me.cmbFrom6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.White
        Me.cmbFrom6.Appearance = Appearance6
        Me.cmbFrom6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFrom6.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbFrom6.Enabled = False
        Me.cmbFrom6.Location = New System.Drawing.Point(149, 4)
        Me.cmbFrom6.Name = "cmbFrom6"
        Me.cmbFrom6.Size = New System.Drawing.Size(105, 20)
        Me.cmbFrom6.TabIndex = 45
        '
        'cmbTo6
        '
        Me.cmbTo6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.White
        Me.cmbTo6.Appearance = Appearance7
        Me.cmbTo6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbTo6.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbTo6.Enabled = False
        Me.cmbTo6.Location = New System.Drawing.Point(270, 4)
        Me.cmbTo6.Name = "cmbTo6"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class
