' Module-wide public state for report printing: connection strings, company address lines, flags,
' and paired formula name and value arrays.
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Module Repdeclarations
	Public ls_ConnectStringForReports As String
    Public gs_versionNum As String
    Public gi_ResizeProblem As Integer
	Public lsTempConnectionString As String = ""


	Public gs_checkSQL As Boolean = False
	Public gb_UserPrinter As Boolean = False
	Public gs_CoAddress As String = ""
	Public gs_CoAddress2 As String = ""


	Public gi_PrintFormulasLoaded As Boolean = False
	''' <summary>
	''' Paired by index with gs_FormulaValue; a bound of 100 gives 101 slots, indices 0 through 100.
	''' </summary>
	Public gs_FormulaName(100) As String
	Public gs_FormulaValue(100) As String
End Module
