Partial Class frmAgent
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridLayout1 As Infragistics.Win.UltraWinGrid.UltraGridLayout = New Infragistics.Win.UltraWinGrid.UltraGridLayout()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFile")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuTimeEntry")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAlerts")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuRpts1")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Standard")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kTools")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kReports")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAlerts")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSaveAs")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRefresh")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuExit")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuStartupWizard")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLicUsr")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLogin")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuExit")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmployeeHrs")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAlert")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuApplicationInfo")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSendTE")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRunAlerts")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuVShReports")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpIndex")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuCheckUpdates")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAbout")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmailSettingsAndOptions")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRegistration")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSelectBQStandard")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBQSQL")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSetRptScheduling")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuMdfSchRpts")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFile")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuSelectCompany")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuStartupWizard")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLogin")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLicUsr")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRegistration")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuApplicationInfo")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuExit")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuSelectCompany")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSelectBQStandard")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBQSQL")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpIndex")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuCheckUpdates")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAbout")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAlerts")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRunAlerts")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAlert")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuTimeEntry")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSendTE")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuTENotify")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmployeeHrs")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuRpts1")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuVShReports")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSetRptScheduling")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuMdfSchRpts")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuTENotify")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSaveAs")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRefresh")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAlerts")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRunAlerts")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kReports")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kTCNotify")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kWizard")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kOpen")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSelectBQStandard")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBQSQL")
        Dim PopupMenuTool15 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kTools")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRunAlerts")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kTCNotify")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSendTE")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmployeeHrs")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuApplicationInfo")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSettings")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kScheduledReportsOff", "")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSettings")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kScheduledReportsOff", "")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgent))
        Me.TabTE = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpbox_Expense = New System.Windows.Forms.GroupBox
        Me.chkIncludeRemb = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtExpGraceHrs = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtminAmt = New System.Windows.Forms.TextBox
        Me.cmbFreq = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkEnblExpMonitoring = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.chkRequiresSubmission = New System.Windows.Forms.CheckBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.chkDaily = New System.Windows.Forms.CheckBox
        Me.txtDailyGrace = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chkWeekly = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtWeeklyGrace = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkDayWed = New System.Windows.Forms.CheckBox
        Me.txtTueHrs = New System.Windows.Forms.TextBox
        Me.chkEmpID = New System.Windows.Forms.CheckBox
        Me.chkDaySun = New System.Windows.Forms.CheckBox
        Me.chkDayTue = New System.Windows.Forms.CheckBox
        Me.lblEachDayHrs = New System.Windows.Forms.Label
        Me.txtMonHrs = New System.Windows.Forms.TextBox
        Me.txtSatHrs = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtFriHrs = New System.Windows.Forms.TextBox
        Me.chkDayMon = New System.Windows.Forms.CheckBox
        Me.chkDaySat = New System.Windows.Forms.CheckBox
        Me.txtThuHrs = New System.Windows.Forms.TextBox
        Me.chkDayFri = New System.Windows.Forms.CheckBox
        Me.txtWedHrs = New System.Windows.Forms.TextBox
        Me.chkDayThur = New System.Windows.Forms.CheckBox
        Me.txtSunHrs = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TabEmpHours = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtAHol = New System.Windows.Forms.Label
        Me.txtHol = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtXTime = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtOTime = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtComAvail = New System.Windows.Forms.Label
        Me.txtComUsed = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.txtAVac = New System.Windows.Forms.Label
        Me.txtVAC = New System.Windows.Forms.Label
        Me.lblVAcAvailed = New System.Windows.Forms.Label
        Me.lblPer = New System.Windows.Forms.Label
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtOthr2 = New System.Windows.Forms.Label
        Me.txtOthr1 = New System.Windows.Forms.Label
        Me.lblOthHrs1 = New System.Windows.Forms.Label
        Me.lblOthHrs2 = New System.Windows.Forms.Label
        Me.txtASic = New System.Windows.Forms.Label
        Me.txtSic = New System.Windows.Forms.Label
        Me.Availed = New System.Windows.Forms.Label
        Me.lblSickPer = New System.Windows.Forms.Label
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.txtpNBTime = New System.Windows.Forms.Label
        Me.lblUnBilledHrs = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtpBillHrs = New System.Windows.Forms.Label
        Me.txtNBTime = New System.Windows.Forms.Label
        Me.txtBillHrs = New System.Windows.Forms.Label
        Me.lblNonBillableHrs = New System.Windows.Forms.Label
        Me.lblBillableHrs = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.chkDateFilter = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.datefrom = New System.Windows.Forms.DateTimePicker
        Me.dateto = New System.Windows.Forms.DateTimePicker
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtHireDate = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TabAppInfo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.cmdUsers = New System.Windows.Forms.Button
        Me.txtUsers = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblRegister = New System.Windows.Forms.Label
        Me.lblUpdate = New System.Windows.Forms.Label
        Me.Frame16 = New System.Windows.Forms.GroupBox
        Me.txt_AgentDB = New System.Windows.Forms.TextBox
        Me.bt_AgentDB = New System.Windows.Forms.Button
        Me.chkService = New System.Windows.Forms.CheckBox
        Me.cmdAutoUpdate = New System.Windows.Forms.Button
        Me.txtAutoUpdatefolder = New System.Windows.Forms.TextBox
        Me.chkAutoUpdateLoc = New System.Windows.Forms.CheckBox
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox
        Me.chkStartup = New System.Windows.Forms.CheckBox
        Me.chkSkipWarning = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cmdSMTPSettings = New System.Windows.Forms.Button
        Me.optUseSMTP = New System.Windows.Forms.RadioButton
        Me.optUseMAPI = New System.Windows.Forms.RadioButton
        Me.TabSettings = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GrpAlertSettings = New System.Windows.Forms.GroupBox
        Me.dtpRunAlertsAt = New System.Windows.Forms.DateTimePicker
        Me.txtIdleMins = New System.Windows.Forms.TextBox
        Me.chkRunAlerts = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkTimer = New System.Windows.Forms.CheckBox
        Me.GrpELSettings = New System.Windows.Forms.GroupBox
        Me.ChkCCEL = New System.Windows.Forms.CheckBox
        Me.txtELMaxEmail = New System.Windows.Forms.TextBox
        Me.chksendAutoEmailEL = New System.Windows.Forms.CheckBox
        Me.GrpTESettings = New System.Windows.Forms.GroupBox
        Me.chkCC = New System.Windows.Forms.CheckBox
        Me.txtTCMaxEmail = New System.Windows.Forms.TextBox
        Me.chkSendAutoEmail = New System.Windows.Forms.CheckBox
        Me.grpReportSettings = New System.Windows.Forms.GroupBox
        Me.dtpRunAt = New System.Windows.Forms.DateTimePicker
        Me.chkRun = New System.Windows.Forms.CheckBox
        Me.chkAppendTStamp = New System.Windows.Forms.CheckBox
        Me.txtNotifyMinutes = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkShowVendor = New System.Windows.Forms.CheckBox
        Me.lblEmpID = New System.Windows.Forms.Label
        Me.cmbEmp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Lblmonitor = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.frmAgent1_Fill_Panel = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblLine = New System.Windows.Forms.Label
        Me._frmAgent_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmAgent_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmAgent_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmAgent_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.ContextMenu
        Me.MnuDatabase = New System.Windows.Forms.MenuItem
        Me.MnuLicense = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MnuMonitor = New System.Windows.Forms.MenuItem
        Me.MnuTimeCard = New System.Windows.Forms.MenuItem
        Me.MNuEmployee = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MnuSchedule = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuViewAlertUI = New System.Windows.Forms.MenuItem
        Me.mnuRunAlerts = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuApplicationInfo = New System.Windows.Forms.MenuItem
        Me.MnuUpdate = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MnuRunSet = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mpoprestore = New System.Windows.Forms.MenuItem
        Me.MnuAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mpopexit = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.tmrTC = New System.Windows.Forms.Timer(Me.components)
        Me.PrtDialog = New System.Windows.Forms.PrintDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TabTE.SuspendLayout()
        Me.grpbox_Expense.SuspendLayout()
        CType(Me.cmbFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabEmpHours.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabAppInfo.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Frame16.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabSettings.SuspendLayout()
        Me.GrpAlertSettings.SuspendLayout()
        Me.GrpELSettings.SuspendLayout()
        Me.GrpTESettings.SuspendLayout()
        Me.grpReportSettings.SuspendLayout()
        CType(Me.cmbEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMain.SuspendLayout()
        Me.frmAgent1_Fill_Panel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabTE
        '
        Me.TabTE.Controls.Add(Me.grpbox_Expense)
        Me.TabTE.Controls.Add(Me.Frame1)
        Me.TabTE.Location = New System.Drawing.Point(1, 22)
        Me.TabTE.Name = "TabTE"
        Me.TabTE.Size = New System.Drawing.Size(665, 366)
        '
        'grpbox_Expense
        '
        Me.grpbox_Expense.BackColor = System.Drawing.Color.Transparent
        Me.grpbox_Expense.Controls.Add(Me.chkIncludeRemb)
        Me.grpbox_Expense.Controls.Add(Me.Label15)
        Me.grpbox_Expense.Controls.Add(Me.txtExpGraceHrs)
        Me.grpbox_Expense.Controls.Add(Me.Label14)
        Me.grpbox_Expense.Controls.Add(Me.txtminAmt)
        Me.grpbox_Expense.Controls.Add(Me.cmbFreq)
        Me.grpbox_Expense.Controls.Add(Me.chkEnblExpMonitoring)
        Me.grpbox_Expense.Controls.Add(Me.Label11)
        Me.grpbox_Expense.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpbox_Expense.Location = New System.Drawing.Point(3, 215)
        Me.grpbox_Expense.Name = "grpbox_Expense"
        Me.grpbox_Expense.Size = New System.Drawing.Size(659, 112)
        Me.grpbox_Expense.TabIndex = 3
        Me.grpbox_Expense.TabStop = False
        Me.grpbox_Expense.Text = "Expense Monitoring"
        '
        'chkIncludeRemb
        '
        Me.chkIncludeRemb.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeRemb.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeRemb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeRemb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeRemb.Location = New System.Drawing.Point(459, 71)
        Me.chkIncludeRemb.Name = "chkIncludeRemb"
        Me.chkIncludeRemb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeRemb.Size = New System.Drawing.Size(196, 17)
        Me.chkIncludeRemb.TabIndex = 165
        Me.chkIncludeRemb.Text = "Include Reimbursable Expenses"
        Me.chkIncludeRemb.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(362, 51)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(76, 13)
        Me.Label15.TabIndex = 164
        Me.Label15.Text = "Grace Hours : "
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtExpGraceHrs
        '
        Me.txtExpGraceHrs.AcceptsReturn = True
        Me.txtExpGraceHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtExpGraceHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExpGraceHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpGraceHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExpGraceHrs.Location = New System.Drawing.Point(362, 69)
        Me.txtExpGraceHrs.MaxLength = 3
        Me.txtExpGraceHrs.Name = "txtExpGraceHrs"
        Me.txtExpGraceHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExpGraceHrs.Size = New System.Drawing.Size(76, 20)
        Me.txtExpGraceHrs.TabIndex = 163
        Me.txtExpGraceHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(75, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 162
        Me.Label14.Text = "Minimum Amount : "
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtminAmt
        '
        Me.txtminAmt.AcceptsReturn = True
        Me.txtminAmt.BackColor = System.Drawing.SystemColors.Window
        Me.txtminAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtminAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtminAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtminAmt.Location = New System.Drawing.Point(75, 69)
        Me.txtminAmt.MaxLength = 30
        Me.txtminAmt.Name = "txtminAmt"
        Me.txtminAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtminAmt.Size = New System.Drawing.Size(87, 20)
        Me.txtminAmt.TabIndex = 161
        Me.txtminAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbFreq
        '
        Me.cmbFreq.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFreq.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbFreq.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cmbFreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFreq.Layouts.Add(UltraGridLayout1)
        Me.cmbFreq.Location = New System.Drawing.Point(194, 69)
        Me.cmbFreq.MaxDropDownItems = 15
        Me.cmbFreq.Name = "cmbFreq"
        Me.cmbFreq.Size = New System.Drawing.Size(136, 20)
        Me.cmbFreq.TabIndex = 159
        '
        'chkEnblExpMonitoring
        '
        Me.chkEnblExpMonitoring.BackColor = System.Drawing.Color.Transparent
        Me.chkEnblExpMonitoring.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEnblExpMonitoring.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnblExpMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEnblExpMonitoring.Location = New System.Drawing.Point(459, 10)
        Me.chkEnblExpMonitoring.Name = "chkEnblExpMonitoring"
        Me.chkEnblExpMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnblExpMonitoring.Size = New System.Drawing.Size(194, 21)
        Me.chkEnblExpMonitoring.TabIndex = 58
        Me.chkEnblExpMonitoring.Text = "Enable Expense Log Monitoring"
        Me.chkEnblExpMonitoring.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(194, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 160
        Me.Label11.Text = "Frequency :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkRequiresSubmission)
        Me.Frame1.Controls.Add(Me.GroupBox8)
        Me.Frame1.Controls.Add(Me.GroupBox7)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.chkDayWed)
        Me.Frame1.Controls.Add(Me.txtTueHrs)
        Me.Frame1.Controls.Add(Me.chkEmpID)
        Me.Frame1.Controls.Add(Me.chkDaySun)
        Me.Frame1.Controls.Add(Me.chkDayTue)
        Me.Frame1.Controls.Add(Me.lblEachDayHrs)
        Me.Frame1.Controls.Add(Me.txtMonHrs)
        Me.Frame1.Controls.Add(Me.txtSatHrs)
        Me.Frame1.Controls.Add(Me.Label29)
        Me.Frame1.Controls.Add(Me.txtFriHrs)
        Me.Frame1.Controls.Add(Me.chkDayMon)
        Me.Frame1.Controls.Add(Me.chkDaySat)
        Me.Frame1.Controls.Add(Me.txtThuHrs)
        Me.Frame1.Controls.Add(Me.chkDayFri)
        Me.Frame1.Controls.Add(Me.txtWedHrs)
        Me.Frame1.Controls.Add(Me.chkDayThur)
        Me.Frame1.Controls.Add(Me.txtSunHrs)
        Me.Frame1.Controls.Add(Me.Label30)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame1.Location = New System.Drawing.Point(3, 11)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(659, 186)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Time Monitoring "
        '
        'chkRequiresSubmission
        '
        Me.chkRequiresSubmission.BackColor = System.Drawing.Color.Transparent
        Me.chkRequiresSubmission.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRequiresSubmission.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequiresSubmission.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequiresSubmission.Location = New System.Drawing.Point(501, 9)
        Me.chkRequiresSubmission.Name = "chkRequiresSubmission"
        Me.chkRequiresSubmission.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRequiresSubmission.Size = New System.Drawing.Size(138, 21)
        Me.chkRequiresSubmission.TabIndex = 85
        Me.chkRequiresSubmission.Text = "Requires Submission"
        Me.chkRequiresSubmission.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkDaily)
        Me.GroupBox8.Controls.Add(Me.txtDailyGrace)
        Me.GroupBox8.Controls.Add(Me.Label21)
        Me.GroupBox8.Location = New System.Drawing.Point(387, 114)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(257, 47)
        Me.GroupBox8.TabIndex = 84
        Me.GroupBox8.TabStop = False
        '
        'chkDaily
        '
        Me.chkDaily.BackColor = System.Drawing.Color.Transparent
        Me.chkDaily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaily.Location = New System.Drawing.Point(18, 18)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaily.Size = New System.Drawing.Size(64, 18)
        Me.chkDaily.TabIndex = 17
        Me.chkDaily.Text = "Daily"
        Me.chkDaily.UseVisualStyleBackColor = False
        '
        'txtDailyGrace
        '
        Me.txtDailyGrace.AcceptsReturn = True
        Me.txtDailyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtDailyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDailyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDailyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDailyGrace.Location = New System.Drawing.Point(171, 17)
        Me.txtDailyGrace.MaxLength = 3
        Me.txtDailyGrace.Name = "txtDailyGrace"
        Me.txtDailyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDailyGrace.Size = New System.Drawing.Size(55, 20)
        Me.txtDailyGrace.TabIndex = 18
        Me.txtDailyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(88, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(77, 17)
        Me.Label21.TabIndex = 81
        Me.Label21.Text = "Grace Hours : "
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkWeekly)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.txtWeeklyGrace)
        Me.GroupBox7.Location = New System.Drawing.Point(88, 114)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(296, 47)
        Me.GroupBox7.TabIndex = 83
        Me.GroupBox7.TabStop = False
        '
        'chkWeekly
        '
        Me.chkWeekly.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekly.Checked = True
        Me.chkWeekly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWeekly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWeekly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeekly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWeekly.Location = New System.Drawing.Point(28, 18)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWeekly.Size = New System.Drawing.Size(64, 18)
        Me.chkWeekly.TabIndex = 15
        Me.chkWeekly.Text = "Weekly"
        Me.chkWeekly.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(118, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(80, 17)
        Me.Label20.TabIndex = 81
        Me.Label20.Text = "Grace Hours : "
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWeeklyGrace
        '
        Me.txtWeeklyGrace.AcceptsReturn = True
        Me.txtWeeklyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeeklyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeeklyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeeklyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeeklyGrace.Location = New System.Drawing.Point(204, 17)
        Me.txtWeeklyGrace.MaxLength = 3
        Me.txtWeeklyGrace.Name = "txtWeeklyGrace"
        Me.txtWeeklyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeeklyGrace.Size = New System.Drawing.Size(55, 20)
        Me.txtWeeklyGrace.TabIndex = 16
        Me.txtWeeklyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(6, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(70, 15)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Frequency :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDayWed
        '
        Me.chkDayWed.BackColor = System.Drawing.Color.Transparent
        Me.chkDayWed.Checked = True
        Me.chkDayWed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayWed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayWed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayWed.Location = New System.Drawing.Point(316, 55)
        Me.chkDayWed.Name = "chkDayWed"
        Me.chkDayWed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayWed.Size = New System.Drawing.Size(86, 17)
        Me.chkDayWed.TabIndex = 7
        Me.chkDayWed.Text = "Wednesday"
        Me.chkDayWed.UseVisualStyleBackColor = False
        '
        'txtTueHrs
        '
        Me.txtTueHrs.AcceptsReturn = True
        Me.txtTueHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtTueHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTueHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTueHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTueHrs.Location = New System.Drawing.Point(239, 77)
        Me.txtTueHrs.MaxLength = 5
        Me.txtTueHrs.Name = "txtTueHrs"
        Me.txtTueHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTueHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtTueHrs.TabIndex = 6
        Me.txtTueHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkEmpID
        '
        Me.chkEmpID.BackColor = System.Drawing.Color.Transparent
        Me.chkEmpID.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmpID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmpID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmpID.Location = New System.Drawing.Point(301, 9)
        Me.chkEmpID.Name = "chkEmpID"
        Me.chkEmpID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmpID.Size = New System.Drawing.Size(194, 21)
        Me.chkEmpID.TabIndex = 0
        Me.chkEmpID.Text = "Enable Time Card Monitoring"
        Me.chkEmpID.UseVisualStyleBackColor = False
        '
        'chkDaySun
        '
        Me.chkDaySun.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySun.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySun.ForeColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkDaySun.Location = New System.Drawing.Point(75, 55)
        Me.chkDaySun.Name = "chkDaySun"
        Me.chkDaySun.Size = New System.Drawing.Size(75, 17)
        Me.chkDaySun.TabIndex = 1
        Me.chkDaySun.Text = "Sunday"
        Me.chkDaySun.UseVisualStyleBackColor = False
        '
        'chkDayTue
        '
        Me.chkDayTue.BackColor = System.Drawing.Color.Transparent
        Me.chkDayTue.Checked = True
        Me.chkDayTue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayTue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayTue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayTue.Location = New System.Drawing.Point(239, 55)
        Me.chkDayTue.Name = "chkDayTue"
        Me.chkDayTue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayTue.Size = New System.Drawing.Size(70, 17)
        Me.chkDayTue.TabIndex = 5
        Me.chkDayTue.Text = "Tuesday"
        Me.chkDayTue.UseVisualStyleBackColor = False
        '
        'lblEachDayHrs
        '
        Me.lblEachDayHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblEachDayHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEachDayHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEachDayHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEachDayHrs.Location = New System.Drawing.Point(23, 81)
        Me.lblEachDayHrs.Name = "lblEachDayHrs"
        Me.lblEachDayHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEachDayHrs.Size = New System.Drawing.Size(45, 12)
        Me.lblEachDayHrs.TabIndex = 56
        Me.lblEachDayHrs.Text = "Hours : "
        Me.lblEachDayHrs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonHrs
        '
        Me.txtMonHrs.AcceptsReturn = True
        Me.txtMonHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonHrs.Location = New System.Drawing.Point(155, 77)
        Me.txtMonHrs.MaxLength = 5
        Me.txtMonHrs.Name = "txtMonHrs"
        Me.txtMonHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtMonHrs.TabIndex = 4
        Me.txtMonHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSatHrs
        '
        Me.txtSatHrs.AcceptsReturn = True
        Me.txtSatHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSatHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSatHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSatHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSatHrs.Location = New System.Drawing.Point(563, 77)
        Me.txtSatHrs.MaxLength = 5
        Me.txtSatHrs.Name = "txtSatHrs"
        Me.txtSatHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSatHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSatHrs.TabIndex = 14
        Me.txtSatHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(23, 57)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(45, 12)
        Me.Label29.TabIndex = 56
        Me.Label29.Text = "Days : "
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFriHrs
        '
        Me.txtFriHrs.AcceptsReturn = True
        Me.txtFriHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtFriHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFriHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFriHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFriHrs.Location = New System.Drawing.Point(486, 77)
        Me.txtFriHrs.MaxLength = 5
        Me.txtFriHrs.Name = "txtFriHrs"
        Me.txtFriHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFriHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtFriHrs.TabIndex = 12
        Me.txtFriHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDayMon
        '
        Me.chkDayMon.BackColor = System.Drawing.Color.Transparent
        Me.chkDayMon.Checked = True
        Me.chkDayMon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayMon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayMon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayMon.Location = New System.Drawing.Point(155, 55)
        Me.chkDayMon.Name = "chkDayMon"
        Me.chkDayMon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayMon.Size = New System.Drawing.Size(77, 17)
        Me.chkDayMon.TabIndex = 3
        Me.chkDayMon.Text = "Monday"
        Me.chkDayMon.UseVisualStyleBackColor = False
        '
        'chkDaySat
        '
        Me.chkDaySat.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkDaySat.Location = New System.Drawing.Point(563, 55)
        Me.chkDaySat.Name = "chkDaySat"
        Me.chkDaySat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySat.Size = New System.Drawing.Size(70, 17)
        Me.chkDaySat.TabIndex = 13
        Me.chkDaySat.Text = "Saturday"
        Me.chkDaySat.UseVisualStyleBackColor = False
        '
        'txtThuHrs
        '
        Me.txtThuHrs.AcceptsReturn = True
        Me.txtThuHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtThuHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThuHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThuHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtThuHrs.Location = New System.Drawing.Point(409, 77)
        Me.txtThuHrs.MaxLength = 5
        Me.txtThuHrs.Name = "txtThuHrs"
        Me.txtThuHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThuHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtThuHrs.TabIndex = 10
        Me.txtThuHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDayFri
        '
        Me.chkDayFri.BackColor = System.Drawing.Color.Transparent
        Me.chkDayFri.Checked = True
        Me.chkDayFri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayFri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayFri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayFri.Location = New System.Drawing.Point(486, 55)
        Me.chkDayFri.Name = "chkDayFri"
        Me.chkDayFri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayFri.Size = New System.Drawing.Size(70, 17)
        Me.chkDayFri.TabIndex = 11
        Me.chkDayFri.Text = "Friday"
        Me.chkDayFri.UseVisualStyleBackColor = False
        '
        'txtWedHrs
        '
        Me.txtWedHrs.AcceptsReturn = True
        Me.txtWedHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtWedHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWedHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWedHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWedHrs.Location = New System.Drawing.Point(316, 77)
        Me.txtWedHrs.MaxLength = 5
        Me.txtWedHrs.Name = "txtWedHrs"
        Me.txtWedHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWedHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtWedHrs.TabIndex = 8
        Me.txtWedHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDayThur
        '
        Me.chkDayThur.BackColor = System.Drawing.Color.Transparent
        Me.chkDayThur.Checked = True
        Me.chkDayThur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayThur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayThur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayThur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayThur.Location = New System.Drawing.Point(409, 55)
        Me.chkDayThur.Name = "chkDayThur"
        Me.chkDayThur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayThur.Size = New System.Drawing.Size(70, 17)
        Me.chkDayThur.TabIndex = 9
        Me.chkDayThur.Text = "Thursday"
        Me.chkDayThur.UseVisualStyleBackColor = False
        '
        'txtSunHrs
        '
        Me.txtSunHrs.AcceptsReturn = True
        Me.txtSunHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSunHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSunHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSunHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSunHrs.Location = New System.Drawing.Point(75, 77)
        Me.txtSunHrs.MaxLength = 5
        Me.txtSunHrs.Name = "txtSunHrs"
        Me.txtSunHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSunHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSunHrs.TabIndex = 2
        Me.txtSunHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label30.Location = New System.Drawing.Point(6, 30)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(134, 15)
        Me.Label30.TabIndex = 57
        Me.Label30.Text = "Work Days and Hours : "
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabEmpHours
        '
        Me.TabEmpHours.Controls.Add(Me.GroupBox5)
        Me.TabEmpHours.Controls.Add(Me.GroupBox2)
        Me.TabEmpHours.Controls.Add(Me.GroupBox1)
        Me.TabEmpHours.Controls.Add(Me.Frame2)
        Me.TabEmpHours.Controls.Add(Me.Frame7)
        Me.TabEmpHours.Controls.Add(Me.Frame8)
        Me.TabEmpHours.Controls.Add(Me.GroupBox9)
        Me.TabEmpHours.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabEmpHours.Name = "TabEmpHours"
        Me.TabEmpHours.Size = New System.Drawing.Size(665, 366)
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.txtAHol)
        Me.GroupBox5.Controls.Add(Me.txtHol)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox5.Location = New System.Drawing.Point(334, 69)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(327, 64)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Holiday Hours"
        '
        'txtAHol
        '
        Me.txtAHol.BackColor = System.Drawing.Color.White
        Me.txtAHol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAHol.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtAHol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAHol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtAHol.Location = New System.Drawing.Point(231, 22)
        Me.txtAHol.Name = "txtAHol"
        Me.txtAHol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAHol.Size = New System.Drawing.Size(51, 21)
        Me.txtAHol.TabIndex = 1
        Me.txtAHol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHol
        '
        Me.txtHol.BackColor = System.Drawing.Color.White
        Me.txtHol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHol.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHol.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtHol.Location = New System.Drawing.Point(81, 23)
        Me.txtHol.Name = "txtHol"
        Me.txtHol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHol.Size = New System.Drawing.Size(51, 21)
        Me.txtHol.TabIndex = 0
        Me.txtHol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(173, 25)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(98, 16)
        Me.Label25.TabIndex = 71
        Me.Label25.Text = "Available"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(9, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(100, 16)
        Me.Label26.TabIndex = 70
        Me.Label26.Text = "Permissible"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtXTime)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.txtOTime)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Location = New System.Drawing.Point(5, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(324, 64)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Over Time and Extra Hours"
        '
        'txtXTime
        '
        Me.txtXTime.BackColor = System.Drawing.Color.White
        Me.txtXTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtXTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtXTime.Location = New System.Drawing.Point(208, 23)
        Me.txtXTime.Name = "txtXTime"
        Me.txtXTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXTime.Size = New System.Drawing.Size(51, 21)
        Me.txtXTime.TabIndex = 1
        Me.txtXTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(149, 26)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(64, 15)
        Me.Label27.TabIndex = 71
        Me.Label27.Text = "Extra Time"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOTime
        '
        Me.txtOTime.BackColor = System.Drawing.Color.White
        Me.txtOTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtOTime.Location = New System.Drawing.Point(72, 23)
        Me.txtOTime.Name = "txtOTime"
        Me.txtOTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOTime.Size = New System.Drawing.Size(51, 21)
        Me.txtOTime.TabIndex = 0
        Me.txtOTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(6, 26)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(64, 15)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "Overtime"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtComAvail)
        Me.GroupBox1.Controls.Add(Me.txtComUsed)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(5, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(324, 64)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Compensation Time Hours"
        '
        'txtComAvail
        '
        Me.txtComAvail.BackColor = System.Drawing.Color.White
        Me.txtComAvail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComAvail.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtComAvail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComAvail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtComAvail.Location = New System.Drawing.Point(72, 28)
        Me.txtComAvail.Name = "txtComAvail"
        Me.txtComAvail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComAvail.Size = New System.Drawing.Size(51, 21)
        Me.txtComAvail.TabIndex = 0
        Me.txtComAvail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtComUsed
        '
        Me.txtComUsed.BackColor = System.Drawing.Color.White
        Me.txtComUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComUsed.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtComUsed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComUsed.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtComUsed.Location = New System.Drawing.Point(208, 28)
        Me.txtComUsed.Name = "txtComUsed"
        Me.txtComUsed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComUsed.Size = New System.Drawing.Size(51, 21)
        Me.txtComUsed.TabIndex = 1
        Me.txtComUsed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(6, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(63, 19)
        Me.Label22.TabIndex = 69
        Me.Label22.Text = "Available"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(149, 31)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(56, 15)
        Me.Label23.TabIndex = 68
        Me.Label23.Text = "Used"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.txtAVac)
        Me.Frame2.Controls.Add(Me.txtVAC)
        Me.Frame2.Controls.Add(Me.lblVAcAvailed)
        Me.Frame2.Controls.Add(Me.lblPer)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame2.Location = New System.Drawing.Point(5, 69)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(324, 64)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Vacation Hours"
        '
        'txtAVac
        '
        Me.txtAVac.BackColor = System.Drawing.Color.White
        Me.txtAVac.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAVac.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtAVac.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAVac.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtAVac.Location = New System.Drawing.Point(208, 22)
        Me.txtAVac.Name = "txtAVac"
        Me.txtAVac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAVac.Size = New System.Drawing.Size(51, 21)
        Me.txtAVac.TabIndex = 1
        Me.txtAVac.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtVAC
        '
        Me.txtVAC.BackColor = System.Drawing.Color.White
        Me.txtVAC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVAC.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtVAC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVAC.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtVAC.Location = New System.Drawing.Point(72, 22)
        Me.txtVAC.Name = "txtVAC"
        Me.txtVAC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVAC.Size = New System.Drawing.Size(51, 21)
        Me.txtVAC.TabIndex = 0
        Me.txtVAC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVAcAvailed
        '
        Me.lblVAcAvailed.BackColor = System.Drawing.Color.Transparent
        Me.lblVAcAvailed.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVAcAvailed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVAcAvailed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVAcAvailed.Location = New System.Drawing.Point(149, 26)
        Me.lblVAcAvailed.Name = "lblVAcAvailed"
        Me.lblVAcAvailed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVAcAvailed.Size = New System.Drawing.Size(56, 15)
        Me.lblVAcAvailed.TabIndex = 69
        Me.lblVAcAvailed.Text = "Available"
        Me.lblVAcAvailed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPer
        '
        Me.lblPer.BackColor = System.Drawing.Color.Transparent
        Me.lblPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPer.Location = New System.Drawing.Point(6, 23)
        Me.lblPer.Name = "lblPer"
        Me.lblPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPer.Size = New System.Drawing.Size(63, 19)
        Me.lblPer.TabIndex = 68
        Me.lblPer.Text = "Permissible"
        Me.lblPer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.Transparent
        Me.Frame7.Controls.Add(Me.GroupBox3)
        Me.Frame7.Controls.Add(Me.txtASic)
        Me.Frame7.Controls.Add(Me.txtSic)
        Me.Frame7.Controls.Add(Me.Availed)
        Me.Frame7.Controls.Add(Me.lblSickPer)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame7.Location = New System.Drawing.Point(334, 136)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(327, 64)
        Me.Frame7.TabIndex = 3
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Sick Hours"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.txtOthr2)
        Me.GroupBox3.Controls.Add(Me.txtOthr1)
        Me.GroupBox3.Controls.Add(Me.lblOthHrs1)
        Me.GroupBox3.Controls.Add(Me.lblOthHrs2)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox3.Location = New System.Drawing.Point(0, 64)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(327, 58)
        Me.GroupBox3.TabIndex = 78
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Custom Hours"
        '
        'txtOthr2
        '
        Me.txtOthr2.BackColor = System.Drawing.Color.White
        Me.txtOthr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOthr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOthr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOthr2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtOthr2.Location = New System.Drawing.Point(273, 23)
        Me.txtOthr2.Name = "txtOthr2"
        Me.txtOthr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOthr2.Size = New System.Drawing.Size(51, 21)
        Me.txtOthr2.TabIndex = 1
        Me.txtOthr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOthr1
        '
        Me.txtOthr1.BackColor = System.Drawing.Color.White
        Me.txtOthr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOthr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOthr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOthr1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtOthr1.Location = New System.Drawing.Point(114, 23)
        Me.txtOthr1.Name = "txtOthr1"
        Me.txtOthr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOthr1.Size = New System.Drawing.Size(51, 21)
        Me.txtOthr1.TabIndex = 0
        Me.txtOthr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOthHrs1
        '
        Me.lblOthHrs1.BackColor = System.Drawing.Color.Transparent
        Me.lblOthHrs1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOthHrs1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOthHrs1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOthHrs1.Location = New System.Drawing.Point(9, 25)
        Me.lblOthHrs1.Name = "lblOthHrs1"
        Me.lblOthHrs1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOthHrs1.Size = New System.Drawing.Size(100, 16)
        Me.lblOthHrs1.TabIndex = 70
        Me.lblOthHrs1.Text = "Other Hours 1"
        Me.lblOthHrs1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOthHrs2
        '
        Me.lblOthHrs2.BackColor = System.Drawing.Color.Transparent
        Me.lblOthHrs2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOthHrs2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOthHrs2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOthHrs2.Location = New System.Drawing.Point(173, 25)
        Me.lblOthHrs2.Name = "lblOthHrs2"
        Me.lblOthHrs2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOthHrs2.Size = New System.Drawing.Size(98, 16)
        Me.lblOthHrs2.TabIndex = 71
        Me.lblOthHrs2.Text = "Other Hours 2"
        Me.lblOthHrs2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtASic
        '
        Me.txtASic.BackColor = System.Drawing.Color.White
        Me.txtASic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtASic.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtASic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtASic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtASic.Location = New System.Drawing.Point(231, 27)
        Me.txtASic.Name = "txtASic"
        Me.txtASic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtASic.Size = New System.Drawing.Size(51, 21)
        Me.txtASic.TabIndex = 1
        Me.txtASic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSic
        '
        Me.txtSic.BackColor = System.Drawing.Color.White
        Me.txtSic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSic.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtSic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSic.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtSic.Location = New System.Drawing.Point(81, 27)
        Me.txtSic.Name = "txtSic"
        Me.txtSic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSic.Size = New System.Drawing.Size(51, 21)
        Me.txtSic.TabIndex = 0
        Me.txtSic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Availed
        '
        Me.Availed.BackColor = System.Drawing.Color.Transparent
        Me.Availed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Availed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Availed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Availed.Location = New System.Drawing.Point(173, 29)
        Me.Availed.Name = "Availed"
        Me.Availed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Availed.Size = New System.Drawing.Size(98, 16)
        Me.Availed.TabIndex = 71
        Me.Availed.Text = "Available"
        Me.Availed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSickPer
        '
        Me.lblSickPer.BackColor = System.Drawing.Color.Transparent
        Me.lblSickPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSickPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSickPer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSickPer.Location = New System.Drawing.Point(9, 29)
        Me.lblSickPer.Name = "lblSickPer"
        Me.lblSickPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSickPer.Size = New System.Drawing.Size(100, 16)
        Me.lblSickPer.TabIndex = 70
        Me.lblSickPer.Text = "Permissible"
        Me.lblSickPer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.Transparent
        Me.Frame8.Controls.Add(Me.txtpNBTime)
        Me.Frame8.Controls.Add(Me.lblUnBilledHrs)
        Me.Frame8.Controls.Add(Me.Label13)
        Me.Frame8.Controls.Add(Me.Label19)
        Me.Frame8.Controls.Add(Me.Label18)
        Me.Frame8.Controls.Add(Me.txtpBillHrs)
        Me.Frame8.Controls.Add(Me.txtNBTime)
        Me.Frame8.Controls.Add(Me.txtBillHrs)
        Me.Frame8.Controls.Add(Me.lblNonBillableHrs)
        Me.Frame8.Controls.Add(Me.lblBillableHrs)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(4, 262)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(657, 101)
        Me.Frame8.TabIndex = 6
        Me.Frame8.TabStop = False
        '
        'txtpNBTime
        '
        Me.txtpNBTime.BackColor = System.Drawing.Color.White
        Me.txtpNBTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpNBTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtpNBTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpNBTime.ForeColor = System.Drawing.Color.Red
        Me.txtpNBTime.Location = New System.Drawing.Point(411, 43)
        Me.txtpNBTime.Name = "txtpNBTime"
        Me.txtpNBTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpNBTime.Size = New System.Drawing.Size(51, 21)
        Me.txtpNBTime.TabIndex = 3
        Me.txtpNBTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnBilledHrs
        '
        Me.lblUnBilledHrs.BackColor = System.Drawing.Color.White
        Me.lblUnBilledHrs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnBilledHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnBilledHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnBilledHrs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnBilledHrs.Location = New System.Drawing.Point(162, 70)
        Me.lblUnBilledHrs.Name = "lblUnBilledHrs"
        Me.lblUnBilledHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnBilledHrs.Size = New System.Drawing.Size(51, 21)
        Me.lblUnBilledHrs.TabIndex = 4
        Me.lblUnBilledHrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(10, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(135, 13)
        Me.Label13.TabIndex = 92
        Me.Label13.Text = "Billable hours not billed"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(283, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(114, 13)
        Me.Label19.TabIndex = 91
        Me.Label19.Text = "Percent Non-Billable "
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(10, 47)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(110, 13)
        Me.Label18.TabIndex = 90
        Me.Label18.Text = "Percent Billable"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtpBillHrs
        '
        Me.txtpBillHrs.BackColor = System.Drawing.Color.White
        Me.txtpBillHrs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpBillHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtpBillHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpBillHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtpBillHrs.Location = New System.Drawing.Point(162, 43)
        Me.txtpBillHrs.Name = "txtpBillHrs"
        Me.txtpBillHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpBillHrs.Size = New System.Drawing.Size(51, 21)
        Me.txtpBillHrs.TabIndex = 1
        Me.txtpBillHrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNBTime
        '
        Me.txtNBTime.BackColor = System.Drawing.Color.White
        Me.txtNBTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNBTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtNBTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNBTime.ForeColor = System.Drawing.Color.Red
        Me.txtNBTime.Location = New System.Drawing.Point(411, 16)
        Me.txtNBTime.Name = "txtNBTime"
        Me.txtNBTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNBTime.Size = New System.Drawing.Size(51, 21)
        Me.txtNBTime.TabIndex = 2
        Me.txtNBTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBillHrs
        '
        Me.txtBillHrs.BackColor = System.Drawing.Color.White
        Me.txtBillHrs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBillHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtBillHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtBillHrs.Location = New System.Drawing.Point(162, 16)
        Me.txtBillHrs.Name = "txtBillHrs"
        Me.txtBillHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBillHrs.Size = New System.Drawing.Size(51, 21)
        Me.txtBillHrs.TabIndex = 0
        Me.txtBillHrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonBillableHrs
        '
        Me.lblNonBillableHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblNonBillableHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNonBillableHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonBillableHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNonBillableHrs.Location = New System.Drawing.Point(283, 20)
        Me.lblNonBillableHrs.Name = "lblNonBillableHrs"
        Me.lblNonBillableHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNonBillableHrs.Size = New System.Drawing.Size(104, 13)
        Me.lblNonBillableHrs.TabIndex = 73
        Me.lblNonBillableHrs.Text = "Non-Billable Hours"
        Me.lblNonBillableHrs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBillableHrs
        '
        Me.lblBillableHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblBillableHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBillableHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBillableHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBillableHrs.Location = New System.Drawing.Point(10, 20)
        Me.lblBillableHrs.Name = "lblBillableHrs"
        Me.lblBillableHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBillableHrs.Size = New System.Drawing.Size(77, 13)
        Me.lblBillableHrs.TabIndex = 72
        Me.lblBillableHrs.Text = "Billable Hours"
        Me.lblBillableHrs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.chkDateFilter)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.datefrom)
        Me.GroupBox9.Controls.Add(Me.dateto)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Controls.Add(Me.txtHireDate)
        Me.GroupBox9.Controls.Add(Me.Label8)
        Me.GroupBox9.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(657, 63)
        Me.GroupBox9.TabIndex = 79
        Me.GroupBox9.TabStop = False
        '
        'chkDateFilter
        '
        Me.chkDateFilter.BackColor = System.Drawing.Color.Transparent
        Me.chkDateFilter.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDateFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDateFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDateFilter.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkDateFilter.Location = New System.Drawing.Point(9, 32)
        Me.chkDateFilter.Name = "chkDateFilter"
        Me.chkDateFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDateFilter.Size = New System.Drawing.Size(89, 20)
        Me.chkDateFilter.TabIndex = 7
        Me.chkDateFilter.Text = " Date Filter"
        Me.chkDateFilter.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDateFilter.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(121, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(112, 16)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "From: "
        '
        'datefrom
        '
        Me.datefrom.CustomFormat = ""
        Me.datefrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datefrom.Location = New System.Drawing.Point(121, 33)
        Me.datefrom.Name = "datefrom"
        Me.datefrom.Size = New System.Drawing.Size(114, 20)
        Me.datefrom.TabIndex = 8
        '
        'dateto
        '
        Me.dateto.CustomFormat = ""
        Me.dateto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateto.Location = New System.Drawing.Point(260, 33)
        Me.dateto.Name = "dateto"
        Me.dateto.Size = New System.Drawing.Size(114, 20)
        Me.dateto.TabIndex = 9
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(260, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(112, 16)
        Me.Label17.TabIndex = 61
        Me.Label17.Text = "To:"
        '
        'txtHireDate
        '
        Me.txtHireDate.BackColor = System.Drawing.Color.White
        Me.txtHireDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHireDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHireDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtHireDate.Location = New System.Drawing.Point(410, 31)
        Me.txtHireDate.Name = "txtHireDate"
        Me.txtHireDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHireDate.Size = New System.Drawing.Size(148, 21)
        Me.txtHireDate.TabIndex = 0
        Me.txtHireDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(408, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(83, 16)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "Date Hired:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabAppInfo
        '
        Me.TabAppInfo.Controls.Add(Me.Frame4)
        Me.TabAppInfo.Controls.Add(Me.GroupBox4)
        Me.TabAppInfo.Controls.Add(Me.Frame16)
        Me.TabAppInfo.Controls.Add(Me.GroupBox6)
        Me.TabAppInfo.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabAppInfo.Name = "TabAppInfo"
        Me.TabAppInfo.Size = New System.Drawing.Size(665, 366)
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.cmdRefresh)
        Me.Frame4.Controls.Add(Me.cmdUsers)
        Me.Frame4.Controls.Add(Me.txtUsers)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame4.Location = New System.Drawing.Point(3, 3)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(658, 52)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Current BillQuick Users "
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRefresh.Image = My.Resources.Resources.Refresh
        Me.cmdRefresh.Location = New System.Drawing.Point(278, 11)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefresh.Size = New System.Drawing.Size(30, 30)
        Me.cmdRefresh.TabIndex = 1
        Me.cmdRefresh.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.cmdRefresh, "Refresh")
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdUsers
        '
        Me.cmdUsers.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUsers.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUsers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUsers.Image = My.Resources.Resources.Employee
        Me.cmdUsers.Location = New System.Drawing.Point(242, 11)
        Me.cmdUsers.Name = "cmdUsers"
        Me.cmdUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUsers.Size = New System.Drawing.Size(30, 30)
        Me.cmdUsers.TabIndex = 1
        Me.cmdUsers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.cmdUsers, "View currently logged in BillQuick user(s).")
        Me.cmdUsers.UseVisualStyleBackColor = False
        '
        'txtUsers
        '
        Me.txtUsers.BackColor = System.Drawing.Color.White
        Me.txtUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtUsers.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.txtUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtUsers.Location = New System.Drawing.Point(159, 18)
        Me.txtUsers.Name = "txtUsers"
        Me.txtUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUsers.Size = New System.Drawing.Size(52, 21)
        Me.txtUsers.TabIndex = 0
        Me.txtUsers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(48, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(106, 17)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Logged-in  Users : "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.lblRegister)
        Me.GroupBox4.Controls.Add(Me.lblUpdate)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox4.Location = New System.Drawing.Point(2, 313)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(658, 49)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Product Support"
        '
        'lblRegister
        '
        Me.lblRegister.BackColor = System.Drawing.Color.Transparent
        Me.lblRegister.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRegister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegister.Location = New System.Drawing.Point(16, 23)
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegister.Size = New System.Drawing.Size(269, 16)
        Me.lblRegister.TabIndex = 10
        Me.lblRegister.Text = "This product is not registered. Click here to register..."
        Me.lblRegister.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUpdate
        '
        Me.lblUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUpdate.Location = New System.Drawing.Point(383, 23)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(269, 16)
        Me.lblUpdate.TabIndex = 11
        Me.lblUpdate.Tag = "http://www.vendor-updates.example/UserService/Agent2015Updates.txt"
        Me.lblUpdate.Text = "Click here to check for available updates..."
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame16
        '
        Me.Frame16.BackColor = System.Drawing.Color.Transparent
        Me.Frame16.Controls.Add(Me.txt_AgentDB)
        Me.Frame16.Controls.Add(Me.bt_AgentDB)
        Me.Frame16.Controls.Add(Me.chkService)
        Me.Frame16.Controls.Add(Me.cmdAutoUpdate)
        Me.Frame16.Controls.Add(Me.txtAutoUpdatefolder)
        Me.Frame16.Controls.Add(Me.chkAutoUpdateLoc)
        Me.Frame16.Controls.Add(Me.chkAutoUpdate)
        Me.Frame16.Controls.Add(Me.chkStartup)
        Me.Frame16.Controls.Add(Me.chkSkipWarning)
        Me.Frame16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame16.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame16.Location = New System.Drawing.Point(2, 105)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(658, 208)
        Me.Frame16.TabIndex = 1
        Me.Frame16.TabStop = False
        Me.Frame16.Text = "Application Settings"
        '
        'txt_AgentDB
        '
        Me.txt_AgentDB.BackColor = System.Drawing.Color.AliceBlue
        Me.txt_AgentDB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_AgentDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AgentDB.Location = New System.Drawing.Point(59, 31)
        Me.txt_AgentDB.Name = "txt_AgentDB"
        Me.txt_AgentDB.ReadOnly = True
        Me.txt_AgentDB.Size = New System.Drawing.Size(385, 20)
        Me.txt_AgentDB.TabIndex = 12
        '
        'bt_AgentDB
        '
        Me.bt_AgentDB.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_AgentDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bt_AgentDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_AgentDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bt_AgentDB.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_AgentDB.Location = New System.Drawing.Point(450, 28)
        Me.bt_AgentDB.Name = "bt_AgentDB"
        Me.bt_AgentDB.Size = New System.Drawing.Size(150, 27)
        Me.bt_AgentDB.TabIndex = 11
        Me.bt_AgentDB.Text = "&Select Agent Database"
        Me.bt_AgentDB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.bt_AgentDB.UseVisualStyleBackColor = False
        '
        'chkService
        '
        Me.chkService.BackColor = System.Drawing.Color.Transparent
        Me.chkService.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkService.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkService.Location = New System.Drawing.Point(59, 65)
        Me.chkService.Name = "chkService"
        Me.chkService.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkService.Size = New System.Drawing.Size(242, 19)
        Me.chkService.TabIndex = 3
        Me.chkService.Text = "Run BillQuick Agent as service"
        Me.chkService.UseVisualStyleBackColor = False
        '
        'cmdAutoUpdate
        '
        Me.cmdAutoUpdate.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdAutoUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAutoUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAutoUpdate.Image = My.Resources.Resources.Browse
        Me.cmdAutoUpdate.Location = New System.Drawing.Point(320, 171)
        Me.cmdAutoUpdate.Name = "cmdAutoUpdate"
        Me.cmdAutoUpdate.Size = New System.Drawing.Size(30, 22)
        Me.cmdAutoUpdate.TabIndex = 9
        Me.cmdAutoUpdate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdAutoUpdate, "Click here to select a file location.")
        Me.cmdAutoUpdate.UseVisualStyleBackColor = False
        '
        'txtAutoUpdatefolder
        '
        Me.txtAutoUpdatefolder.BackColor = System.Drawing.Color.AliceBlue
        Me.txtAutoUpdatefolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAutoUpdatefolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoUpdatefolder.Location = New System.Drawing.Point(59, 173)
        Me.txtAutoUpdatefolder.Name = "txtAutoUpdatefolder"
        Me.txtAutoUpdatefolder.ReadOnly = True
        Me.txtAutoUpdatefolder.Size = New System.Drawing.Size(255, 20)
        Me.txtAutoUpdatefolder.TabIndex = 8
        '
        'chkAutoUpdateLoc
        '
        Me.chkAutoUpdateLoc.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdateLoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoUpdateLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdateLoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoUpdateLoc.Location = New System.Drawing.Point(356, 173)
        Me.chkAutoUpdateLoc.Name = "chkAutoUpdateLoc"
        Me.chkAutoUpdateLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoUpdateLoc.Size = New System.Drawing.Size(296, 19)
        Me.chkAutoUpdateLoc.TabIndex = 7
        Me.chkAutoUpdateLoc.Text = "Use this Location for Automatic Update Files"
        Me.chkAutoUpdateLoc.UseVisualStyleBackColor = False
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoUpdate.Location = New System.Drawing.Point(59, 134)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoUpdate.Size = New System.Drawing.Size(242, 19)
        Me.chkAutoUpdate.TabIndex = 6
        Me.chkAutoUpdate.Text = "Check for the available updates on startup."
        Me.chkAutoUpdate.UseVisualStyleBackColor = False
        '
        'chkStartup
        '
        Me.chkStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStartup.Location = New System.Drawing.Point(59, 88)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStartup.Size = New System.Drawing.Size(167, 19)
        Me.chkStartup.TabIndex = 4
        Me.chkStartup.Text = "Load application on star&tup"
        Me.chkStartup.UseVisualStyleBackColor = False
        '
        'chkSkipWarning
        '
        Me.chkSkipWarning.BackColor = System.Drawing.Color.Transparent
        Me.chkSkipWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSkipWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSkipWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSkipWarning.Location = New System.Drawing.Point(59, 111)
        Me.chkSkipWarning.Name = "chkSkipWarning"
        Me.chkSkipWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSkipWarning.Size = New System.Drawing.Size(159, 19)
        Me.chkSkipWarning.TabIndex = 5
        Me.chkSkipWarning.Text = "Skip warning on &Exit"
        Me.chkSkipWarning.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdSMTPSettings)
        Me.GroupBox6.Controls.Add(Me.optUseSMTP)
        Me.GroupBox6.Controls.Add(Me.optUseMAPI)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox6.Location = New System.Drawing.Point(3, 55)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(658, 50)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Send Email Using"
        '
        'cmdSMTPSettings
        '
        Me.cmdSMTPSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSMTPSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSMTPSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSMTPSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSMTPSettings.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSMTPSettings.Location = New System.Drawing.Point(449, 15)
        Me.cmdSMTPSettings.Name = "cmdSMTPSettings"
        Me.cmdSMTPSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSMTPSettings.Size = New System.Drawing.Size(77, 27)
        Me.cmdSMTPSettings.TabIndex = 2
        Me.cmdSMTPSettings.Text = "Settings ..."
        Me.ToolTip1.SetToolTip(Me.cmdSMTPSettings, "Click to set your SMTP email settings.")
        Me.cmdSMTPSettings.UseVisualStyleBackColor = False
        '
        'optUseSMTP
        '
        Me.optUseSMTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseSMTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseSMTP.Location = New System.Drawing.Point(339, 21)
        Me.optUseSMTP.Name = "optUseSMTP"
        Me.optUseSMTP.Size = New System.Drawing.Size(104, 18)
        Me.optUseSMTP.TabIndex = 1
        Me.optUseSMTP.Text = "SMTP"
        '
        'optUseMAPI
        '
        Me.optUseMAPI.Checked = True
        Me.optUseMAPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseMAPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseMAPI.Location = New System.Drawing.Point(58, 21)
        Me.optUseMAPI.Name = "optUseMAPI"
        Me.optUseMAPI.Size = New System.Drawing.Size(204, 18)
        Me.optUseMAPI.TabIndex = 0
        Me.optUseMAPI.TabStop = True
        Me.optUseMAPI.Text = "MAPI Client ( Outlook, Eudora, ...)"
        '
        'TabSettings
        '
        Me.TabSettings.Controls.Add(Me.GrpAlertSettings)
        Me.TabSettings.Controls.Add(Me.GrpELSettings)
        Me.TabSettings.Controls.Add(Me.GrpTESettings)
        Me.TabSettings.Controls.Add(Me.grpReportSettings)
        Me.TabSettings.Controls.Add(Me.txtNotifyMinutes)
        Me.TabSettings.Controls.Add(Me.Label10)
        Me.TabSettings.Controls.Add(Me.Label5)
        Me.TabSettings.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabSettings.Name = "TabSettings"
        Me.TabSettings.Size = New System.Drawing.Size(665, 366)
        '
        'GrpAlertSettings
        '
        Me.GrpAlertSettings.BackColor = System.Drawing.Color.Transparent
        Me.GrpAlertSettings.Controls.Add(Me.dtpRunAlertsAt)
        Me.GrpAlertSettings.Controls.Add(Me.txtIdleMins)
        Me.GrpAlertSettings.Controls.Add(Me.chkRunAlerts)
        Me.GrpAlertSettings.Controls.Add(Me.Label1)
        Me.GrpAlertSettings.Controls.Add(Me.chkTimer)
        Me.GrpAlertSettings.Location = New System.Drawing.Point(3, 204)
        Me.GrpAlertSettings.Name = "GrpAlertSettings"
        Me.GrpAlertSettings.Size = New System.Drawing.Size(657, 72)
        Me.GrpAlertSettings.TabIndex = 57
        Me.GrpAlertSettings.TabStop = False
        Me.GrpAlertSettings.Text = "Alert Settings"
        '
        'dtpRunAlertsAt
        '
        Me.dtpRunAlertsAt.CustomFormat = ""
        Me.dtpRunAlertsAt.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpRunAlertsAt.Location = New System.Drawing.Point(219, 33)
        Me.dtpRunAlertsAt.Name = "dtpRunAlertsAt"
        Me.dtpRunAlertsAt.ShowUpDown = True
        Me.dtpRunAlertsAt.Size = New System.Drawing.Size(89, 20)
        Me.dtpRunAlertsAt.TabIndex = 57
        Me.dtpRunAlertsAt.Value = New Date(2008, 10, 29, 9, 0, 0, 0)
        '
        'txtIdleMins
        '
        Me.txtIdleMins.AcceptsReturn = True
        Me.txtIdleMins.BackColor = System.Drawing.SystemColors.Window
        Me.txtIdleMins.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIdleMins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdleMins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtIdleMins.Location = New System.Drawing.Point(516, 32)
        Me.txtIdleMins.MaxLength = 4
        Me.txtIdleMins.Name = "txtIdleMins"
        Me.txtIdleMins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIdleMins.Size = New System.Drawing.Size(57, 20)
        Me.txtIdleMins.TabIndex = 19
        Me.txtIdleMins.Text = "5"
        Me.txtIdleMins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkRunAlerts
        '
        Me.chkRunAlerts.ForeColor = System.Drawing.Color.Black
        Me.chkRunAlerts.Location = New System.Drawing.Point(27, 34)
        Me.chkRunAlerts.Name = "chkRunAlerts"
        Me.chkRunAlerts.Size = New System.Drawing.Size(186, 18)
        Me.chkRunAlerts.TabIndex = 56
        Me.chkRunAlerts.Text = "Do not run scheduled alerts until: "
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(579, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "minutes."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTimer
        '
        Me.chkTimer.Checked = True
        Me.chkTimer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTimer.ForeColor = System.Drawing.Color.Black
        Me.chkTimer.Location = New System.Drawing.Point(355, 33)
        Me.chkTimer.Name = "chkTimer"
        Me.chkTimer.Size = New System.Drawing.Size(162, 18)
        Me.chkTimer.TabIndex = 20
        Me.chkTimer.Text = "Auto close alert dialog after:"
        '
        'GrpELSettings
        '
        Me.GrpELSettings.BackColor = System.Drawing.Color.Transparent
        Me.GrpELSettings.Controls.Add(Me.ChkCCEL)
        Me.GrpELSettings.Controls.Add(Me.txtELMaxEmail)
        Me.GrpELSettings.Controls.Add(Me.chksendAutoEmailEL)
        Me.GrpELSettings.Location = New System.Drawing.Point(3, 120)
        Me.GrpELSettings.Name = "GrpELSettings"
        Me.GrpELSettings.Size = New System.Drawing.Size(657, 72)
        Me.GrpELSettings.TabIndex = 56
        Me.GrpELSettings.TabStop = False
        Me.GrpELSettings.Text = "Expense Monitor Settings"
        '
        'ChkCCEL
        '
        Me.ChkCCEL.Location = New System.Drawing.Point(27, 49)
        Me.ChkCCEL.Name = "ChkCCEL"
        Me.ChkCCEL.Size = New System.Drawing.Size(385, 18)
        Me.ChkCCEL.TabIndex = 22
        Me.ChkCCEL.Text = "Send a copy of email to employee manager as well."
        '
        'txtELMaxEmail
        '
        Me.txtELMaxEmail.AcceptsReturn = True
        Me.txtELMaxEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtELMaxEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtELMaxEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtELMaxEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtELMaxEmail.Location = New System.Drawing.Point(480, 22)
        Me.txtELMaxEmail.MaxLength = 4
        Me.txtELMaxEmail.Name = "txtELMaxEmail"
        Me.txtELMaxEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtELMaxEmail.Size = New System.Drawing.Size(37, 20)
        Me.txtELMaxEmail.TabIndex = 21
        Me.txtELMaxEmail.Text = "5"
        Me.txtELMaxEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chksendAutoEmailEL
        '
        Me.chksendAutoEmailEL.Location = New System.Drawing.Point(27, 24)
        Me.chksendAutoEmailEL.Name = "chksendAutoEmailEL"
        Me.chksendAutoEmailEL.Size = New System.Drawing.Size(461, 17)
        Me.chksendAutoEmailEL.TabIndex = 20
        Me.chksendAutoEmailEL.Text = "Send past due notifications via email.  Maximum past due notification emails per " & _
            "day:"
        '
        'GrpTESettings
        '
        Me.GrpTESettings.BackColor = System.Drawing.Color.Transparent
        Me.GrpTESettings.Controls.Add(Me.chkCC)
        Me.GrpTESettings.Controls.Add(Me.txtTCMaxEmail)
        Me.GrpTESettings.Controls.Add(Me.chkSendAutoEmail)
        Me.GrpTESettings.Location = New System.Drawing.Point(3, 36)
        Me.GrpTESettings.Name = "GrpTESettings"
        Me.GrpTESettings.Size = New System.Drawing.Size(657, 72)
        Me.GrpTESettings.TabIndex = 56
        Me.GrpTESettings.TabStop = False
        Me.GrpTESettings.Text = "Time Monitor Settings"
        '
        'chkCC
        '
        Me.chkCC.Location = New System.Drawing.Point(27, 49)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Size = New System.Drawing.Size(385, 18)
        Me.chkCC.TabIndex = 22
        Me.chkCC.Text = "Send a copy of email to employee manager as well."
        '
        'txtTCMaxEmail
        '
        Me.txtTCMaxEmail.AcceptsReturn = True
        Me.txtTCMaxEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtTCMaxEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTCMaxEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTCMaxEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTCMaxEmail.Location = New System.Drawing.Point(480, 22)
        Me.txtTCMaxEmail.MaxLength = 4
        Me.txtTCMaxEmail.Name = "txtTCMaxEmail"
        Me.txtTCMaxEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTCMaxEmail.Size = New System.Drawing.Size(37, 20)
        Me.txtTCMaxEmail.TabIndex = 21
        Me.txtTCMaxEmail.Text = "5"
        Me.txtTCMaxEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkSendAutoEmail
        '
        Me.chkSendAutoEmail.Location = New System.Drawing.Point(27, 24)
        Me.chkSendAutoEmail.Name = "chkSendAutoEmail"
        Me.chkSendAutoEmail.Size = New System.Drawing.Size(461, 17)
        Me.chkSendAutoEmail.TabIndex = 20
        Me.chkSendAutoEmail.Text = "Send past due notifications via email.  Maximum past due notification emails per " & _
            "day:"
        '
        'grpReportSettings
        '
        Me.grpReportSettings.BackColor = System.Drawing.Color.Transparent
        Me.grpReportSettings.Controls.Add(Me.dtpRunAt)
        Me.grpReportSettings.Controls.Add(Me.chkRun)
        Me.grpReportSettings.Controls.Add(Me.chkAppendTStamp)
        Me.grpReportSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpReportSettings.Location = New System.Drawing.Point(3, 288)
        Me.grpReportSettings.Name = "grpReportSettings"
        Me.grpReportSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpReportSettings.Size = New System.Drawing.Size(657, 72)
        Me.grpReportSettings.TabIndex = 4
        Me.grpReportSettings.TabStop = False
        Me.grpReportSettings.Text = "Report Schedule Settings"
        '
        'dtpRunAt
        '
        Me.dtpRunAt.CustomFormat = ""
        Me.dtpRunAt.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpRunAt.Location = New System.Drawing.Point(219, 31)
        Me.dtpRunAt.Name = "dtpRunAt"
        Me.dtpRunAt.ShowUpDown = True
        Me.dtpRunAt.Size = New System.Drawing.Size(89, 20)
        Me.dtpRunAt.TabIndex = 24
        Me.dtpRunAt.Value = New Date(2008, 10, 29, 9, 0, 0, 0)
        '
        'chkRun
        '
        Me.chkRun.ForeColor = System.Drawing.Color.Black
        Me.chkRun.Location = New System.Drawing.Point(27, 31)
        Me.chkRun.Name = "chkRun"
        Me.chkRun.Size = New System.Drawing.Size(235, 18)
        Me.chkRun.TabIndex = 23
        Me.chkRun.Text = "Do not run scheduled reports until: "
        '
        'chkAppendTStamp
        '
        Me.chkAppendTStamp.ForeColor = System.Drawing.Color.Black
        Me.chkAppendTStamp.Location = New System.Drawing.Point(355, 31)
        Me.chkAppendTStamp.Name = "chkAppendTStamp"
        Me.chkAppendTStamp.Size = New System.Drawing.Size(285, 18)
        Me.chkAppendTStamp.TabIndex = 20
        Me.chkAppendTStamp.Text = "Append time stamp to the scheduled report name."
        '
        'txtNotifyMinutes
        '
        Me.txtNotifyMinutes.AcceptsReturn = True
        Me.txtNotifyMinutes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotifyMinutes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotifyMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotifyMinutes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtNotifyMinutes.Location = New System.Drawing.Point(519, 10)
        Me.txtNotifyMinutes.MaxLength = 4
        Me.txtNotifyMinutes.Name = "txtNotifyMinutes"
        Me.txtNotifyMinutes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotifyMinutes.Size = New System.Drawing.Size(37, 20)
        Me.txtNotifyMinutes.TabIndex = 19
        Me.txtNotifyMinutes.Text = "2"
        Me.txtNotifyMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(562, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(54, 15)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = "minutes"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(361, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(152, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Monitor my company file every:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkShowVendor
        '
        Me.chkShowVendor.Location = New System.Drawing.Point(363, 13)
        Me.chkShowVendor.Name = "chkShowVendor"
        Me.chkShowVendor.Size = New System.Drawing.Size(118, 17)
        Me.chkShowVendor.TabIndex = 1
        Me.chkShowVendor.Text = "Show Vendors"
        Me.chkShowVendor.UseVisualStyleBackColor = True
        '
        'lblEmpID
        '
        Me.lblEmpID.Location = New System.Drawing.Point(0, 13)
        Me.lblEmpID.Name = "lblEmpID"
        Me.lblEmpID.Size = New System.Drawing.Size(82, 16)
        Me.lblEmpID.TabIndex = 2
        Me.lblEmpID.Text = "Employee ID:"
        Me.lblEmpID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbEmp
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Me.cmbEmp.Appearance = Appearance1
        Me.cmbEmp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbEmp.Location = New System.Drawing.Point(88, 10)
        Me.cmbEmp.Name = "cmbEmp"
        Me.cmbEmp.Size = New System.Drawing.Size(268, 22)
        Me.cmbEmp.TabIndex = 2
        '
        'Lblmonitor
        '
        Me.Lblmonitor.BackColor = System.Drawing.Color.Gainsboro
        Me.Lblmonitor.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblmonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblmonitor.ForeColor = System.Drawing.Color.DimGray
        Me.Lblmonitor.Location = New System.Drawing.Point(582, 9)
        Me.Lblmonitor.Name = "Lblmonitor"
        Me.Lblmonitor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblmonitor.Size = New System.Drawing.Size(81, 22)
        Me.Lblmonitor.TabIndex = 51
        Me.Lblmonitor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(477, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Next Monitoring In:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabMain
        '
        Appearance2.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.TabMain.Appearance = Appearance2
        Me.TabMain.BackColorInternal = System.Drawing.SystemColors.Control
        Me.TabMain.Controls.Add(Me.TabTE)
        Me.TabMain.Controls.Add(Me.TabEmpHours)
        Me.TabMain.Controls.Add(Me.TabAppInfo)
        Me.TabMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabMain.Controls.Add(Me.TabSettings)
        Me.TabMain.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.TabMain.Location = New System.Drawing.Point(2, 17)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TabMain.Size = New System.Drawing.Size(667, 389)
        Me.TabMain.TabIndex = 74
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Top
        UltraTab1.Appearance = Appearance3
        UltraTab1.Key = "Time Card Monitoring"
        UltraTab1.TabPage = Me.TabTE
        UltraTab1.Text = "Time Card Monitoring"
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Top
        UltraTab2.Appearance = Appearance4
        UltraTab2.Key = "Employee Hours"
        UltraTab2.TabPage = Me.TabEmpHours
        UltraTab2.Text = "Employee Hours"
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Top
        UltraTab3.Appearance = Appearance5
        UltraTab3.Key = "Application Info"
        UltraTab3.TabPage = Me.TabAppInfo
        UltraTab3.Text = "Application Info"
        UltraTab4.Key = "Settings"
        UltraTab4.TabPage = Me.TabSettings
        UltraTab4.Text = "Settings"
        Me.TabMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        Me.TabMain.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.TabMain.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(469, 400)
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(665, 366)
        '
        'frmAgent1_Fill_Panel
        '
        Me.frmAgent1_Fill_Panel.Controls.Add(Me.Panel3)
        Me.frmAgent1_Fill_Panel.Controls.Add(Me.TabMain)
        Me.frmAgent1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgent1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgent1_Fill_Panel.Location = New System.Drawing.Point(0, 58)
        Me.frmAgent1_Fill_Panel.Name = "frmAgent1_Fill_Panel"
        Me.frmAgent1_Fill_Panel.Size = New System.Drawing.Size(669, 405)
        Me.frmAgent1_Fill_Panel.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel3.Controls.Add(Me.lblLine)
        Me.Panel3.Controls.Add(Me.chkShowVendor)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.lblEmpID)
        Me.Panel3.Controls.Add(Me.Lblmonitor)
        Me.Panel3.Controls.Add(Me.cmbEmp)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(669, 41)
        Me.Panel3.TabIndex = 75
        '
        'lblLine
        '
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Location = New System.Drawing.Point(0, 39)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(679, 2)
        Me.lblLine.TabIndex = 52
        '
        '_frmAgent_Toolbars_Dock_Area_Left
        '
        Me._frmAgent_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmAgent_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 58)
        Me._frmAgent_Toolbars_Dock_Area_Left.Name = "_frmAgent_Toolbars_Dock_Area_Left"
        Me._frmAgent_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 405)
        Me._frmAgent_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        'TB
        '
        Me.TB.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.DesignerFlags = 0
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.LockToolbars = True
        Me.TB.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.TB.ShowFontNamesInFont = False
        Me.TB.ShowFullMenusDelay = 0
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5})
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar1.Text = "Menu"
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(209, 203)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(338, 64)
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        PopupMenuTool6.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, PopupMenuTool6, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool66, ButtonTool6, ButtonTool7})
        UltraToolbar2.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.Left
        UltraToolbar2.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar2.Text = "Toolbar"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Me.TB.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.Image = My.Resources.Resources.Company
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool8.SharedPropsInternal.Caption = "&Startup Wizard"
        Appearance7.Image = My.Resources.Resources.Licensing
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool9.SharedPropsInternal.Caption = "Licensing && &User Management"
        Appearance8.Image = My.Resources.Resources.Login
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool10.SharedPropsInternal.Caption = "&Login"
        Appearance9.Image = My.Resources.Resources.Close
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        ButtonTool11.SharedPropsInternal.Caption = "Close"
        ButtonTool11.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance10.Image = My.Resources.Resources.Employee
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool12.SharedPropsInternal.Caption = "Employee &Hours "
        Appearance11.Image = My.Resources.Resources.SetAlerts
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        ButtonTool13.SharedPropsInternal.Caption = "&Set Alerts"
        Appearance12.Image = My.Resources.Resources.GlobalSettings
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        ButtonTool14.SharedPropsInternal.Caption = "&Application Settings"
        Appearance13.Image = My.Resources.Resources.Timecard
        ButtonTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool15.SharedPropsInternal.Caption = "Time and Expense Settings"
        ButtonTool15.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance14.Image = My.Resources.Resources.ViewAlerts
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool16.SharedPropsInternal.Caption = "&View Alerts"
        Appearance15.Image = My.Resources.Resources.ReportList
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool17.SharedPropsInternal.Caption = "&View Scheduled Reports"
        Appearance16.Image = My.Resources.Resources.Help
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool18.SharedPropsInternal.Caption = "&Contents"
        Appearance17.Image = My.Resources.Resources.BillQiuckWeb
        ButtonTool19.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool19.SharedPropsInternal.Caption = "Check for Latest &Updates"
        ButtonTool20.SharedPropsInternal.Caption = "&About Agent"
        Appearance18.Image = My.Resources.Resources.Email
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool21.SharedPropsInternal.Caption = "Email && Server Options"
        Appearance19.Image = My.Resources.Resources.Register
        ButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool22.SharedPropsInternal.Caption = "&Registration"
        Appearance20.Image = My.Resources.Resources.Access
        ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool23.SharedPropsInternal.Caption = "BillQuick 2015 Standard database"
        Appearance21.Image = My.Resources.Resources.SQL
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        ButtonTool24.SharedPropsInternal.Caption = "BillQuick 2015 SQL database"
        Appearance22.Image = My.Resources.Resources.Reports
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        ButtonTool25.SharedPropsInternal.Caption = "&Set Report Scheduling"
        ButtonTool26.SharedPropsInternal.Caption = "&Modify Existing Scheduled Reports"
        PopupMenuTool7.SharedPropsInternal.Caption = "&File"
        ButtonTool29.InstanceProps.IsFirstInGroup = True
        ButtonTool32.InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool8, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32})
        Appearance23.Image = My.Resources.Resources.Open
        PopupMenuTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        PopupMenuTool9.SharedPropsInternal.Caption = "&Select Company"
        PopupMenuTool9.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool33, ButtonTool34})
        PopupMenuTool10.SharedPropsInternal.Caption = "&Help"
        ButtonTool37.InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, ButtonTool36, ButtonTool37})
        PopupMenuTool11.SharedPropsInternal.Caption = "&Alerts"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool38, ButtonTool39})
        PopupMenuTool12.SharedPropsInternal.Caption = "&Reminders"
        PopupMenuTool12.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.DefaultForToolType
        ButtonTool42.InstanceProps.IsFirstInGroup = True
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool40, ButtonTool41, ButtonTool42})
        PopupMenuTool13.SharedPropsInternal.Caption = "&Reports"
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool43, ButtonTool44, ButtonTool45})
        Appearance24.Image = My.Resources.Resources.SimpleTC
        ButtonTool46.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool46.SharedPropsInternal.Caption = "Time and Expense &Notification "
        Appearance25.Image = My.Resources.Resources.Help
        ButtonTool47.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        ButtonTool47.SharedPropsInternal.Caption = "&Help"
        ButtonTool47.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance26.Image = My.Resources.Resources.Save
        ButtonTool48.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        ButtonTool48.SharedPropsInternal.Caption = "&Save"
        ButtonTool48.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance27.Image = My.Resources.Resources.Clone
        ButtonTool49.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        ButtonTool49.SharedPropsInternal.Caption = "&Copy to"
        ButtonTool49.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance28.Image = My.Resources.Resources.Refresh
        ButtonTool50.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        ButtonTool50.SharedPropsInternal.Caption = "&Refresh"
        ButtonTool50.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance29.Image = My.Resources.Resources.Delete
        ButtonTool51.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
        ButtonTool51.SharedPropsInternal.Caption = "&Delete"
        ButtonTool51.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance30.Image = My.Resources.Resources.SetAlerts
        ButtonTool52.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
        ButtonTool52.SharedPropsInternal.Caption = "&Alerts"
        ButtonTool52.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance31.Image = My.Resources.Resources.ViewAlerts
        ButtonTool53.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
        ButtonTool53.SharedPropsInternal.Caption = "R&un Alerts"
        ButtonTool53.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance32.Image = My.Resources.Resources.Reports
        ButtonTool54.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        ButtonTool54.SharedPropsInternal.Caption = "R&eports"
        ButtonTool54.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance33.Image = My.Resources.Resources.SimpleTC
        ButtonTool55.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        ButtonTool55.SharedPropsInternal.Caption = "No&tify"
        ButtonTool55.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance34.Image = My.Resources.Resources.Company
        ButtonTool56.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        ButtonTool56.SharedPropsInternal.Caption = "&Wizard"
        Appearance35.Image = My.Resources.Resources.Open
        PopupMenuTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
        PopupMenuTool14.SharedPropsInternal.Caption = "&Open"
        PopupMenuTool14.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool57, ButtonTool58})
        Appearance36.Image = My.Resources.Resources.Tools
        PopupMenuTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        PopupMenuTool15.SharedPropsInternal.Caption = "&Tools"
        PopupMenuTool15.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62, ButtonTool63, ButtonTool64, StateButtonTool1})
        Appearance37.Image = My.Resources.Resources.Settings
        ButtonTool65.SharedPropsInternal.AppearancesSmall.Appearance = Appearance37
        ButtonTool65.SharedPropsInternal.Caption = "Global Settings"
        Appearance38.Image = My.Resources.Resources.Turnoff
        StateButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
        StateButtonTool2.SharedPropsInternal.Caption = "Turn off scheduled reports"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, PopupMenuTool7, PopupMenuTool9, PopupMenuTool10, PopupMenuTool11, PopupMenuTool12, PopupMenuTool13, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, PopupMenuTool14, PopupMenuTool15, ButtonTool65, StateButtonTool2})
        '
        '_frmAgent_Toolbars_Dock_Area_Right
        '
        Me._frmAgent_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmAgent_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(669, 58)
        Me._frmAgent_Toolbars_Dock_Area_Right.Name = "_frmAgent_Toolbars_Dock_Area_Right"
        Me._frmAgent_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 405)
        Me._frmAgent_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmAgent_Toolbars_Dock_Area_Top
        '
        Me._frmAgent_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmAgent_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmAgent_Toolbars_Dock_Area_Top.Name = "_frmAgent_Toolbars_Dock_Area_Top"
        Me._frmAgent_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(669, 58)
        Me._frmAgent_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmAgent_Toolbars_Dock_Area_Bottom
        '
        Me._frmAgent_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmAgent_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 463)
        Me._frmAgent_Toolbars_Dock_Area_Bottom.Name = "_frmAgent_Toolbars_Dock_Area_Bottom"
        Me._frmAgent_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(669, 0)
        Me._frmAgent_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = -1
        Me.MenuItem2.Text = ""
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuDatabase, Me.MnuLicense, Me.MenuItem10, Me.MnuMonitor, Me.MnuTimeCard, Me.MNuEmployee, Me.MenuItem11, Me.MnuSchedule, Me.MenuItem12, Me.mnuViewAlertUI, Me.mnuRunAlerts, Me.MenuItem14, Me.mnuApplicationInfo, Me.MnuUpdate, Me.MenuItem13, Me.MnuRunSet, Me.MenuItem1, Me.mpoprestore, Me.MnuAbout, Me.MenuItem3, Me.mpopexit, Me.MenuItem4})
        '
        'MnuDatabase
        '
        Me.MnuDatabase.Index = 0
        Me.MnuDatabase.Text = "Database Info"
        '
        'MnuLicense
        '
        Me.MnuLicense.Index = 1
        Me.MnuLicense.Text = "Users and Licensing Info"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "-"
        '
        'MnuMonitor
        '
        Me.MnuMonitor.Index = 3
        Me.MnuMonitor.Text = "Time Card Monitoring Settings ..."
        '
        'MnuTimeCard
        '
        Me.MnuTimeCard.Index = 4
        Me.MnuTimeCard.Text = "Time Card Notification ..."
        '
        'MNuEmployee
        '
        Me.MNuEmployee.Index = 5
        Me.MNuEmployee.Text = "View Employee Hours"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 6
        Me.MenuItem11.Text = "-"
        '
        'MnuSchedule
        '
        Me.MnuSchedule.Index = 7
        Me.MnuSchedule.Text = "Report &Scheduling ..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 8
        Me.MenuItem12.Text = "-"
        '
        'mnuViewAlertUI
        '
        Me.mnuViewAlertUI.Index = 9
        Me.mnuViewAlertUI.Text = "View Alerts Screen"
        '
        'mnuRunAlerts
        '
        Me.mnuRunAlerts.Index = 10
        Me.mnuRunAlerts.Text = "Run Alerts"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 11
        Me.MenuItem14.Text = "-"
        '
        'mnuApplicationInfo
        '
        Me.mnuApplicationInfo.Index = 12
        Me.mnuApplicationInfo.Text = "Application Info"
        '
        'MnuUpdate
        '
        Me.MnuUpdate.Index = 13
        Me.MnuUpdate.Text = "Check for available updates ..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 14
        Me.MenuItem13.Text = "-"
        '
        'MnuRunSet
        '
        Me.MnuRunSet.Index = 15
        Me.MnuRunSet.Text = "Run Startup Wizard ..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 16
        Me.MenuItem1.Text = "-"
        '
        'mpoprestore
        '
        Me.mpoprestore.Index = 17
        Me.mpoprestore.Text = "&Restore"
        '
        'MnuAbout
        '
        Me.MnuAbout.Index = 18
        Me.MnuAbout.Text = "&About ..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 19
        Me.MenuItem3.Text = "-"
        '
        'mpopexit
        '
        Me.mpopexit.Index = 20
        Me.mpopexit.Text = "E&xit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 21
        Me.MenuItem4.Text = ""
        '
        'tmrTC
        '
        Me.tmrTC.Interval = 1000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.MainMenu1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'frmAgent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(669, 463)
        Me.Controls.Add(Me.frmAgent1_Fill_Panel)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAgent"
        Me.Text = "BillQuick Agent 2015"
        Me.TabTE.ResumeLayout(False)
        Me.grpbox_Expense.ResumeLayout(False)
        Me.grpbox_Expense.PerformLayout()
        CType(Me.cmbFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabEmpHours.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.TabAppInfo.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Frame16.ResumeLayout(False)
        Me.Frame16.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.TabSettings.ResumeLayout(False)
        Me.TabSettings.PerformLayout()
        Me.GrpAlertSettings.ResumeLayout(False)
        Me.GrpAlertSettings.PerformLayout()
        Me.GrpELSettings.ResumeLayout(False)
        Me.GrpELSettings.PerformLayout()
        Me.GrpTESettings.ResumeLayout(False)
        Me.GrpTESettings.PerformLayout()
        Me.grpReportSettings.ResumeLayout(False)
        CType(Me.cmbEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMain.ResumeLayout(False)
        Me.frmAgent1_Fill_Panel.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
