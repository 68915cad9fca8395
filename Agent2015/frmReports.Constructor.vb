' Builds the report form: the constructor shows a wait cursor, creates the designer controls, runs
' fp_FormLoad and then restores the default cursor. Fields hold filter datasets, an OleDb
' connection and command builder, fifteen standard folder names and fixed-size string arrays.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Data.OleDb
Imports System.Data.DataTableReader
Imports System.Data.DataTable
Imports Microsoft.VisualBasic.FileIO.FileSystem


Partial Public Class frmReports
	Inherits System.Windows.Forms.Form


#Region "Declares"

	Private IsDirty As Boolean = False
    Dim ds_Filters As DataSet = New DataSet
    Dim ds_FiltersSaved As DataSet = New DataSet
    Dim IsSubDir_Reports As Boolean = False
	Dim cmdBdr As OleDbCommandBuilder = New OleDbCommandBuilder
	Dim conn As OleDbConnection = New OleDbConnection
	Dim BillQuick_StandardFolders() As String = {"Accounting", "Activity", "Aging", "Analysis", "Billing", "Budget", "Client", "Company", "Employee", "Expense", "Payment", "Project", "QuickBooks", "Security", "TimeExpense"}
	Dim dtBOOL As New Data.DataTable
#End Region

	Public WithEvents txtPrinter As System.Windows.Forms.TextBox
	Public WithEvents Label22 As System.Windows.Forms.Label
    'Required by the Windows Form Designer

	Public Sub New()

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Runs only after InitializeComponent, so controls created by the designer already exist,
		' and the wait cursor stays set while it works.
		Call fp_FormLoad()

		'set cursor for the form
		System.Windows.Forms.Cursor.Current = Cursors.Default


	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Nothing check avoids calling Dispose on an empty components container; the base
		' class is disposed in either case.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents chkQueryAutomate As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' A Visual Basic bound of 50 gives 51 elements, indices 0 to 50.
    ''' </summary>
    Private lArrayFields2(50) As String  'could dim depending on the highest field number for the generic df
	''' <summary>
	''' Bounds here are upper indices too, so these arrays hold 8 and 5 elements.
	''' </summary>
	Private lArrayFields(7) As String
	Private ls_Last_Filter(4) As String
End Class
