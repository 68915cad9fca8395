' Declares the state of a report form and nothing that runs. The state covers OLE DB adapters and
' commands for reading and writing rows, plus Windows Forms and Infragistics controls for field,
' date-range and AND/OR criteria, query names, frequency, printers, groups and a file list. It
' also holds flags, strings and tables that the form's members share while a report is set up.
' Fields declared with Dim at class level are Private. Boolean fields start as False, strings and
' object references start as Nothing, and the Integer starts at 0 until a member assigns them.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports BQUserManagment2015
Imports Interop
Imports SQLDMO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region "About form move & size"

#End Region
    ''' <summary>
    ''' A command builder derives insert, update and delete commands from the select command of the
    ''' adapter it is attached to, so that adapter's select must return a key or unique column for
    ''' updates to be generated.
    ''' </summary>
    Private fc_Autorunstng As OleDb.OleDbCommandBuilder
    ''' <summary>
    ''' Public, so code outside the form can read or replace this adapter; any replacement must be
    ''' set before it is used to fill or update.
    ''' </summary>
    Public dAdapter As OleDbDataAdapter
    ''' <summary>
    ''' Boolean flag, False until a member sets it.
    ''' </summary>
    Dim fb_FromCombo As Boolean

    Dim li_IsBQRpt As Integer
    Dim fs_QueryReportPath As String

    Private drBOOL As DataRow

    Private fsSyncSoftware As String
    Private fsSyncFieldName As String

    ''' <summary>
    ''' WithEvents lets handlers bind to this adapter's events through Handles clauses; the four
    ''' commands declared next are the kind an adapter uses for Fill and Update.
    ''' </summary>
    Friend WithEvents OleDbDataAdapter1 As System.Data.OleDb.OleDbDataAdapter

    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents ssTab As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabSharedControlsPage1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl1_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The controls from here on are declared WithEvents, so assigning a new instance to a field
    ''' moves any Handles-bound handlers to that instance.
    ''' </summary>
    Friend WithEvents cmbDate1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDate2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents cmbField2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents opt4o As System.Windows.Forms.RadioButton
    Friend WithEvents opt4a As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents opt1o As System.Windows.Forms.RadioButton
    Friend WithEvents opt1a As System.Windows.Forms.RadioButton
    Friend WithEvents dateFrom1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dateTo1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk6 As System.Windows.Forms.CheckBox
    Friend WithEvents dateFrom2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents dateTo2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents opt2o As System.Windows.Forms.RadioButton
    Friend WithEvents opt2a As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents opt3a As System.Windows.Forms.RadioButton
    Friend WithEvents opt3o As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents opt5a As System.Windows.Forms.RadioButton
    Friend WithEvents opt5o As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents opt6a As System.Windows.Forms.RadioButton
    Friend WithEvents opt6o As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbField1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox
    Friend WithEvents optQSa As System.Windows.Forms.RadioButton
    Friend WithEvents optQSo As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFreq As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbProcessOn As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbPrinterName As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbEmpTitles As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbClientGps As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbEmpGps As Infragistics.Win.UltraWinGrid.UltraCombo
#Region "Use BQ Access DB complie only"
#End Region
    ''' <summary>
    ''' Public adapter, separate from dAdapter, so each one keeps its own commands and connection
    ''' settings.
    ''' </summary>
    Public daQryName As OleDbDataAdapter

    Friend WithEvents cmbField7 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optDiscrete5 As System.Windows.Forms.RadioButton
    Friend WithEvents txtDiscrete5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbFrom7 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbTo7 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chk7 As System.Windows.Forms.CheckBox
    Friend WithEvents lblGroupFilters As System.Windows.Forms.Label
    Friend WithEvents chk8 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents opt7a As System.Windows.Forms.RadioButton
    Friend WithEvents opt7o As System.Windows.Forms.RadioButton
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents opt8a As System.Windows.Forms.RadioButton
    Friend WithEvents opt8o As System.Windows.Forms.RadioButton
    Friend WithEvents UltraExpandableGroupBox1 As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents btnPrinter As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Container for designer-created components; disposing it disposes every component added to
    ''' it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmbQueryName As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PopReports As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Friend WithEvents lblClearAutoRunSetting As System.Windows.Forms.Label

    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents gridFileList As Infragistics.Win.UltraWinGrid.UltraGrid

    ''' <summary>
    ''' Shared, so one value exists for the whole type and every instance of the form sees the same
    ''' reference, starting as Nothing.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmReports
    ''' <summary>
    ''' Shared Boolean, False until set; like the field above, it is one value for all instances
    ''' rather than one per form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Private fs_GotFocusText As String

    ''' <summary>
    ''' Standard Win32 window style bits, each a single bit except WS_CAPTION, so they can be
    ''' combined with Or and tested with And.
    ''' </summary>
    Private Const WS_MINIMIZE As Int32 = &H20000000 ' Initially minimized
    Private Const WS_VISIBLE As Int32 = &H10000000 ' Initially visible
    Private Const WS_DISABLED As Int32 = &H8000000 ' Initially disabled
    Private Const WS_CLIPSIBLINGS As Int32 = &H4000000
    Private Const WS_CLIPCHILDREN As Int32 = &H2000000
    Private Const WS_MAXIMIZE As Int32 = &H1000000 ' Initially maximized
    ''' <summary>
    ''' The value equals WS_BORDER Or WS_DLGFRAME, that is &amp;H800000 Or &amp;H400000 =
    ''' &amp;HC00000, so testing for WS_CAPTION tests both bits together.
    ''' </summary>
    Private Const WS_CAPTION As Int32 = &HC00000 ' WS_BORDER Or WS_DLGFRAME
    Private Const WS_BORDER As Int32 = &H800000
    Private Const WS_DLGFRAME As Int32 = &H400000
    Private Const WS_VSCROLL As Int32 = &H200000
    Private Const WS_HSCROLL As Int32 = &H100000
    Private Const WS_SYSMENU As Int32 = &H80000
    Private Const WS_THICKFRAME As Int32 = &H40000
    Private Const WS_MINIMIZEBOX As Int32 = &H20000
    Private Const WS_MAXIMIZEBOX As Int32 = &H10000

    ''' <summary>
    ''' &amp;H8000S is a Short literal, so its value is -32768; widening it to Int32 sign-extends it
    ''' and keeps -32768, not 32768.
    ''' </summary>
    Private Const CW_USEDEFAULT As Short = &H8000S

    ''' <summary>
    ''' Three form-level tables with no initializer, so each is Nothing until a member creates or
    ''' assigns it, and reading one before then fails.
    ''' </summary>
    Dim rsData4 As DataTable
    Dim rsData5 As DataTable
    Dim rsData6 As DataTable
    ''' <summary>
    ''' String, Nothing until assigned, so a comparison with String.Equals or a method call on it
    ''' before assignment needs a null check, while VB's = operator treats Nothing as an empty
    ''' string.
    ''' </summary>
    Private fs_SaveType As String

    ''' <summary>
    ''' Public flag, so callers can set or read it before or after showing the form; it starts
    ''' False.
    ''' </summary>
    Public fParametrizedReport As Boolean
    ''' <summary>
    ''' Table reference, Nothing until a member fills or assigns it.
    ''' </summary>
    Private dtReportFiles As DataTable
    ''' <summary>
    ''' Instance of type Find, Nothing until assigned.
    ''' </summary>
    Dim _objFind As Find


    ''' <summary>
    ''' Boolean flag, False until a member sets it.
    ''' </summary>
    Private fb_SkipDDChange As Boolean

    ''' <summary>
    ''' Public flag, readable by the caller after the form is used; it starts False.
    ''' </summary>
    Public fb_ParmComplete As Boolean

End Class
