' Declares the controls and data objects of a Windows Forms dialog for setting up an alert: name,
' type, operator, value and limit fields, send settings with screen and e-mail options, a subject
' and a message, and filter tabs with group combos, a date range and four from/to filter groups.
' Each group of filter controls pairs a check box with And/Or options and two combos. The data
' side is a DataSet, an OleDb data adapter with select, insert, update and delete commands, two
' OleDb connections and a CurrencyManager field. Most controls are declared WithEvents so that
' Handles clauses can bind event handlers to them. The constructor builds the controls before
' anything else can use them, and Dispose releases the component container before the base form.
Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created by its own initializer, so the DataSet already exists when the constructor body
    ''' runs. This means InitializeComponent can bind to it. Because it is WithEvents, Handles
    ''' clauses on it take effect from that point.
    ''' </summary>
    Friend WithEvents dsAlertDetail As New DataSet
    ''' <summary>
    ''' Starts as False, the default for a Boolean field, until code sets it.
    ''' </summary>
    Private fb_FormLoading As Boolean
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OleDbConnection2 As System.Data.OleDb.OleDbConnection
    Friend WithEvents cmbDateFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can bind to its events. It stays Nothing until
    ''' it is assigned.
    ''' </summary>
    Private AlertCrcyMgr As CurrencyManager

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAltertName As System.Windows.Forms.Label
    Friend WithEvents lblAlertType As System.Windows.Forms.Label
    Friend WithEvents cmbAlertType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents cmbOperator As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblOf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxNoAlerts As System.Windows.Forms.TextBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents UTBManagerAgentAlert As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents UTabMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UTabPageAlertDetail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UTabPageSendSettings As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UTabPageFilters As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkAlertScreen As System.Windows.Forms.CheckBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherEmails As System.Windows.Forms.TextBox
    Friend WithEvents chkOtherEmails As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlertEmail As System.Windows.Forms.CheckBox
    Friend WithEvents chkVG As System.Windows.Forms.CheckBox
    Friend WithEvents chkEG As System.Windows.Forms.CheckBox
    Friend WithEvents chkCG As System.Windows.Forms.CheckBox
    Friend WithEvents cmbVG As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbEG As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbCG As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optDateAnd As System.Windows.Forms.RadioButton
    Friend WithEvents optDateOr As System.Windows.Forms.RadioButton
    Friend WithEvents chkDateOn As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFilterTo1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optFilterAnd1 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterOr1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkFilter1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFilterFrom1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbFilterFrom2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFilter2 As System.Windows.Forms.CheckBox
    Friend WithEvents optFilterOr2 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAnd2 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFilterTo2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbFilterFrom3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFilter3 As System.Windows.Forms.CheckBox
    Friend WithEvents optFilterOr3 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAnd3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFilterTo3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbFilterFrom4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFilter4 As System.Windows.Forms.CheckBox
    Friend WithEvents optFilterOr4 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAnd4 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFilterTo4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbOf As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblWhere As System.Windows.Forms.Label
    Friend WithEvents chkIgnoreLastScanDate As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' With the usual OleDbDataAdapter behaviour, Fill runs the select command, while Update runs
    ''' the insert, update or delete command for each changed row, chosen by that row's state.
    ''' </summary>
    Friend WithEvents OleDbDataAdapter1 As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents cmbDateTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents grpFilter4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilterDate As System.Windows.Forms.GroupBox
    Friend WithEvents txtAlertName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents gdViewAlerts As Infragistics.Win.UltraWinGrid.UltraGrid

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, the WithEvents control fields are
    ''' Nothing, and any event handler or member that touches them would throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, which is the path through
        ' an explicit Dispose call rather than the finalizer.
        If disposing Then
            ' Guards against a form whose designer never created the container, so the Dispose
            ' call cannot throw on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both the disposing and the finalizer paths, so the base form always gets to
        ' release its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
