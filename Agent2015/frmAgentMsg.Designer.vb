<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgentMsg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents frmAgentMsg_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmAgentMsg_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents stsBar As System.Windows.Forms.StatusStrip
    Friend WithEvents lblstsBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grid_ExpMonitor As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents txt_ELMessage As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents utc_AlertTabs As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents WeeklymsgGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DailymsgGrid As Infragistics.Win.UltraWinGrid.UltraGrid

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentMsg))
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kGo")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kPrintM")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kAutofit", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kSelNone", "")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSelectAll")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kEmail")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSelectAll")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kEmail")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TextBoxTool2 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kAutofit", "")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kSelNone", "")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kGo")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kPrintM")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPET")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPrint")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPET")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPrint")
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.WeeklymsgGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DailymsgGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grid_ExpMonitor = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.utc_AlertTabs = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.MessageTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.frmAgentMsg_Fill_Panel = New System.Windows.Forms.Panel()
        Me.frmAgentMsg_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.txt_ELMessage = New System.Windows.Forms.TextBox()
        Me.stsBar = New System.Windows.Forms.StatusStrip()
        Me.lblstsBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me._frmAgentMsg_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmAgentMsg_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgentMsg_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.WeeklymsgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DailymsgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.grid_ExpMonitor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utc_AlertTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utc_AlertTabs.SuspendLayout()
        Me.frmAgentMsg_Fill_Panel.SuspendLayout()
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.SuspendLayout()
        Me.stsBar.SuspendLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.WeeklymsgGrid)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(779, 207)
        '
        'WeeklymsgGrid
        '
        Me.WeeklymsgGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.White
        Me.WeeklymsgGrid.DisplayLayout.Appearance = Appearance1
        Me.WeeklymsgGrid.Location = New System.Drawing.Point(0, 1)
        Me.WeeklymsgGrid.Name = "WeeklymsgGrid"
        Me.WeeklymsgGrid.Size = New System.Drawing.Size(779, 206)
        Me.WeeklymsgGrid.TabIndex = 7
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DailymsgGrid)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(754, 203)
        '
        'DailymsgGrid
        '
        Me.DailymsgGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.White
        Me.DailymsgGrid.DisplayLayout.Appearance = Appearance2
        Me.DailymsgGrid.Location = New System.Drawing.Point(0, 1)
        Me.DailymsgGrid.Name = "DailymsgGrid"
        Me.DailymsgGrid.Size = New System.Drawing.Size(753, 202)
        Me.DailymsgGrid.TabIndex = 8
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.grid_ExpMonitor)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(754, 203)
        '
        'grid_ExpMonitor
        '
        Me.grid_ExpMonitor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.White
        Me.grid_ExpMonitor.DisplayLayout.Appearance = Appearance3
        Me.grid_ExpMonitor.Location = New System.Drawing.Point(1, 0)
        Me.grid_ExpMonitor.Name = "grid_ExpMonitor"
        Me.grid_ExpMonitor.Size = New System.Drawing.Size(753, 202)
        Me.grid_ExpMonitor.TabIndex = 9
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.BackColor = System.Drawing.Color.GhostWhite
        Me.ResetButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ResetButton.Location = New System.Drawing.Point(648, 238)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(107, 22)
        Me.ResetButton.TabIndex = 19
        Me.ResetButton.Text = "Reset Message"
        Me.ToolTip1.SetToolTip(Me.ResetButton, "It will reset the email message to default.")
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'utc_AlertTabs
        '
        Me.utc_AlertTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utc_AlertTabs.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utc_AlertTabs.Controls.Add(Me.UltraTabPageControl1)
        Me.utc_AlertTabs.Controls.Add(Me.UltraTabPageControl2)
        Me.utc_AlertTabs.Controls.Add(Me.UltraTabPageControl3)
        Me.utc_AlertTabs.Location = New System.Drawing.Point(1, 2)
        Me.utc_AlertTabs.Name = "utc_AlertTabs"
        Me.utc_AlertTabs.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utc_AlertTabs.Size = New System.Drawing.Size(781, 230)
        Me.utc_AlertTabs.TabIndex = 7
        UltraTab1.Key = "Weekly"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Weekly Time Reminder"
        UltraTab2.Key = "Daily"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Daily Time Reminder"
        UltraTab3.Key = "Expense Monitoring"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Expense Reminder"
        Me.utc_AlertTabs.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.utc_AlertTabs.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(779, 207)
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageTextBox.Location = New System.Drawing.Point(30, 268)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "MessageTextBox"
        Me.MessageTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MessageTextBox.Size = New System.Drawing.Size(723, 80)
        Me.MessageTextBox.TabIndex = 18
        Me.MessageTextBox.Text = resources.GetString("MessageTextBox.Text")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 252)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Email Message:"
        '
        'frmAgentMsg_Fill_Panel
        '
        Me.frmAgentMsg_Fill_Panel.Controls.Add(Me.frmAgentMsg_Fill_Panel_Fill_Panel)
        Me.frmAgentMsg_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgentMsg_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgentMsg_Fill_Panel.Location = New System.Drawing.Point(0, 55)
        Me.frmAgentMsg_Fill_Panel.Name = "frmAgentMsg_Fill_Panel"
        Me.frmAgentMsg_Fill_Panel.Size = New System.Drawing.Size(785, 359)
        Me.frmAgentMsg_Fill_Panel.TabIndex = 0
        '
        'frmAgentMsg_Fill_Panel_Fill_Panel
        '
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.Label2)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.ResetButton)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.MessageTextBox)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.utc_AlertTabs)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.txt_ELMessage)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.MinimumSize = New System.Drawing.Size(645, 354)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Name = "frmAgentMsg_Fill_Panel_Fill_Panel"
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(785, 359)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'txt_ELMessage
        '
        Me.txt_ELMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ELMessage.Location = New System.Drawing.Point(30, 268)
        Me.txt_ELMessage.Multiline = True
        Me.txt_ELMessage.Name = "txt_ELMessage"
        Me.txt_ELMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_ELMessage.Size = New System.Drawing.Size(723, 80)
        Me.txt_ELMessage.TabIndex = 21
        Me.txt_ELMessage.Text = resources.GetString("txt_ELMessage.Text")
        '
        'stsBar
        '
        Me.stsBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblstsBar})
        Me.stsBar.Location = New System.Drawing.Point(0, 414)
        Me.stsBar.Name = "stsBar"
        Me.stsBar.Size = New System.Drawing.Size(785, 22)
        Me.stsBar.TabIndex = 5
        Me.stsBar.Text = "StatusStrip1"
        '
        'lblstsBar
        '
        Me.lblstsBar.ActiveLinkColor = System.Drawing.Color.Black
        Me.lblstsBar.BackColor = System.Drawing.Color.Transparent
        Me.lblstsBar.LinkColor = System.Drawing.Color.Black
        Me.lblstsBar.Name = "lblstsBar"
        Me.lblstsBar.Size = New System.Drawing.Size(0, 17)
        Me.lblstsBar.VisitedLinkColor = System.Drawing.Color.Black
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Left
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 55)
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.Name = "_frmAgentMsg_Toolbars_Dock_Area_Left"
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 359)
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        'TB
        '
        Me.TB.DesignerFlags = 0
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.MdiMergeable = False
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingSize = New System.Drawing.Size(948, 32)
        TextBoxTool1.InstanceProps.Width = 150
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        StateButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {TextBoxTool1, ButtonTool1, ButtonTool2, PopupMenuTool1, StateButtonTool1, StateButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.RightOfImage
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TB.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance4.Image = Global.Agent2015.My.Resources.Resources.Help
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool6.SharedPropsInternal.Caption = "&Help"
        ButtonTool6.SharedPropsInternal.Category = "Buttons"
        ButtonTool6.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool6.SharedPropsInternal.ToolTipText = "Help"
        Appearance5.Image = Global.Agent2015.My.Resources.Resources.SelectAll
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        ButtonTool7.SharedPropsInternal.Caption = "Select &All"
        ButtonTool7.SharedPropsInternal.Category = "Buttons"
        ButtonTool7.SharedPropsInternal.ToolTipText = "Select All"
        Appearance6.Image = Global.Agent2015.My.Resources.Resources.Email
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool8.SharedPropsInternal.Caption = "&Email"
        ButtonTool8.SharedPropsInternal.Category = "Buttons"
        ButtonTool8.SharedPropsInternal.ToolTipText = "Email"
        Appearance7.Image = Global.Agent2015.My.Resources.Resources.Close
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool9.SharedPropsInternal.Caption = "&Close"
        ButtonTool9.SharedPropsInternal.Category = "Buttons"
        ButtonTool9.SharedPropsInternal.ToolTipText = "Closes the Window"
        TextBoxTool2.SharedPropsInternal.Category = "Search"
        TextBoxTool2.Text = "Search"
        Appearance8.Image = Global.Agent2015.My.Resources.Resources.AutoFit
        StateButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        StateButtonTool3.SharedPropsInternal.Caption = "Auto Fit"
        StateButtonTool3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        StateButtonTool3.SharedPropsInternal.ToolTipText = "Auto Fit Columns"
        Appearance9.Image = Global.Agent2015.My.Resources.Resources.UnSelectAll
        StateButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        StateButtonTool4.SharedPropsInternal.Caption = "&Un-select"
        StateButtonTool4.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        StateButtonTool4.SharedPropsInternal.ToolTipText = "Un-select All"
        Appearance10.Image = Global.Agent2015.My.Resources.Resources.Find
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool10.SharedPropsInternal.ToolTipText = "Search "
        Appearance11.Image = Global.Agent2015.My.Resources.Resources.PrintReport
        PopupMenuTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        PopupMenuTool2.SharedPropsInternal.Caption = "&Print"
        PopupMenuTool2.SharedPropsInternal.Category = "Buttons"
        PopupMenuTool2.SharedPropsInternal.ToolTipText = "Select a report"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12})
        ButtonTool13.SharedPropsInternal.Caption = "&Email Tracking"
        ButtonTool14.SharedPropsInternal.Caption = "&Print Grid"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, TextBoxTool2, StateButtonTool3, StateButtonTool4, ButtonTool10, PopupMenuTool2, ButtonTool13, ButtonTool14})
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Right
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(785, 55)
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.Name = "_frmAgentMsg_Toolbars_Dock_Area_Right"
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 359)
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Top
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.Name = "_frmAgentMsg_Toolbars_Dock_Area_Top"
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(785, 55)
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Bottom
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 414)
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.Name = "_frmAgentMsg_Toolbars_Dock_Area_Bottom"
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(785, 0)
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'frmAgentMsg
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(785, 436)
        Me.Controls.Add(Me.frmAgentMsg_Fill_Panel)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.stsBar)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(801, 474)
        Me.Name = "frmAgentMsg"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Time and Expense Monitoring"
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.WeeklymsgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DailymsgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.grid_ExpMonitor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utc_AlertTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utc_AlertTabs.ResumeLayout(False)
        Me.frmAgentMsg_Fill_Panel.ResumeLayout(False)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.PerformLayout()
        Me.stsBar.ResumeLayout(False)
        Me.stsBar.PerformLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
