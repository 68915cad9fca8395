' Declares the agent form's controls and the data-access and status fields that the rest of the
' partial class shares. The controls include an Infragistics tab control with two page controls,
' seven per-weekday hour text boxes, grace and minimum-amount boxes, date pickers, menu items, a
' NotifyIcon and print dialogs. Each control is declared WithEvents, so handlers elsewhere in the
' class can attach to it with Handles clauses. The OleDb adapters, datasets and command start as
' Nothing, except l_dtSet_Report, so code that reads them must run after they are assigned.
' Dispose releases the designer component container before the base form.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.ServiceProcess

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents chkShowVendor As System.Windows.Forms.CheckBox
    Public WithEvents Lblmonitor As System.Windows.Forms.Label
    Friend WithEvents lblEmpID As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' UltraTabControl, UltraTabPageControl and UltraCombo come from the Infragistics WinForms
    ''' library, so the project must reference those assemblies for this class to compile.
    ''' </summary>
    Friend WithEvents TabMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabTE As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Private WithEvents grpReportSettings As System.Windows.Forms.GroupBox
    Public WithEvents txtTCMaxEmail As System.Windows.Forms.TextBox
    Public WithEvents dtpRunAt As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRun As System.Windows.Forms.CheckBox
    Public WithEvents chkCC As System.Windows.Forms.CheckBox
    Public WithEvents chkTimer As System.Windows.Forms.CheckBox
    Public WithEvents chkSendAutoEmail As System.Windows.Forms.CheckBox
    Public WithEvents txtIdleMins As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents txtDailyGrace As System.Windows.Forms.TextBox
    Public WithEvents txtWeeklyGrace As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' There is one text box per weekday, txtSunHrs through txtSatHrs. They are declared out of
    ''' calendar order, so code must reach each day's box by name rather than by any position.
    ''' </summary>
    Public WithEvents txtTueHrs As System.Windows.Forms.TextBox
    Public WithEvents lblEachDayHrs As System.Windows.Forms.Label
    Public WithEvents txtMonHrs As System.Windows.Forms.TextBox
    Public WithEvents txtSatHrs As System.Windows.Forms.TextBox
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents txtFriHrs As System.Windows.Forms.TextBox
    Public WithEvents txtThuHrs As System.Windows.Forms.TextBox
    Public WithEvents txtWedHrs As System.Windows.Forms.TextBox
    Public WithEvents txtSunHrs As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TabEmpHours As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents txtHol As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' dateto and datefrom are independent pickers, and nothing in these declarations keeps
    ''' datefrom at or before dateto.
    ''' </summary>
    Public WithEvents dateto As System.Windows.Forms.DateTimePicker
    Public WithEvents datefrom As System.Windows.Forms.DateTimePicker
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents lblUpdate As System.Windows.Forms.Label
    Private WithEvents cmdAutoUpdate As System.Windows.Forms.Button
    Public WithEvents txtAutoUpdatefolder As System.Windows.Forms.TextBox
    Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuViewAlertUI As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRunAlerts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuApplicationInfo As System.Windows.Forms.MenuItem
    Friend WithEvents MnuUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRunSet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents PrtDialog As System.Windows.Forms.PrintDialog
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog

    ''' <summary>
    ''' A NotifyIcon shows an icon in the Windows notification area independently of whether the
    ''' form itself is visible.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpRunAlertsAt As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRunAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAppendTStamp As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbox_Expense As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFreq As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents txtminAmt As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GrpTESettings As System.Windows.Forms.GroupBox
    Friend WithEvents GrpAlertSettings As System.Windows.Forms.GroupBox
    Friend WithEvents GrpELSettings As System.Windows.Forms.GroupBox
    Friend WithEvents ChkCCEL As System.Windows.Forms.CheckBox
    Friend WithEvents chksendAutoEmailEL As System.Windows.Forms.CheckBox
    Friend WithEvents bt_AgentDB As System.Windows.Forms.Button
    Friend WithEvents txt_AgentDB As System.Windows.Forms.TextBox
    Friend WithEvents cmbEmp As Infragistics.Win.UltraWinGrid.UltraCombo

    Private WithEvents lblLine As System.Windows.Forms.Label

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if disposing the component container
        ' throws.
        Try
            ' disposing is False when the call comes from finalization, and then the managed
            ' component container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adapter fields and dsGeneral are Nothing until assigned; l_dtSet_Report is created here.
    ''' </summary>
    Private dAdapter_Report As OleDbDataAdapter
    Private l_dtSet_Report As New DataSet
    Private daGeneral As OleDbDataAdapter
    Private dsGeneral As DataSet
    Private objCmd As OleDbCommand
    ''' <summary>
    ''' Typed as Object, this field is late-bound and holds Nothing until something assigns it.
    ''' </summary>
    Private fv_lastQueryTime As Object
    ''' <summary>
    ''' These Short flags are 16-bit integers rather than Booleans, so code that tests them must
    ''' compare numeric values.
    ''' </summary>
    Private fi_InProcess As Short
    Private fi_IsFormLoaded As Short
    Private fi_ShowForm As Short
    Private fb_OKtoClose As Boolean
    ''' <summary>
    ''' Long is 64-bit in VB.NET, so these fields can hold values wider than an Integer.
    ''' </summary>
    Private hCRPEMod As Long
    Private hCRWRAPMod As Long
    Private chkhide As Boolean
    ''' <summary>
    ''' No instance is created here, so AgentPrinter is Nothing until assigned and must be set
    ''' before anything prints through it.
    ''' </summary>
    Public AgentPrinter As System.Drawing.Printing.PrintDocument
    Private ds_FiltersSaved As DataSet
    Private fb_TimeNotificationOnly As Boolean
    Private fb_Isload As Boolean
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private fields above.
    ''' </summary>
    Dim dsClient As DataSet
    ''' <summary>
    ''' An OleDbCommandBuilder derives insert, update and delete commands from its adapter's select
    ''' command, and it needs that select to return a primary key or unique column.
    ''' </summary>
    Dim cmdbuild As OleDbCommandBuilder
    Dim OleDbDataAdapter1 As OleDbDataAdapter
End Class
