Option Strict Off
Option Explicit On

Imports BQInstrument2015
Imports AgentAlertDll2015
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports AxMSMAPI
Imports System.ServiceProcess
Imports System.IO
Imports System.Math
Imports System.Globalization
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports BQTimeLock2015Net
Imports BQUserManagment2015
Imports Microsoft.Win32

Imports Infragistics.Win


Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form

#Region "Data Members"
#End Region

#Region "Declaration"

#Region "New Declaration - 2015"
#Region "Client Transfer"
#End Region

#Region "PrintReports"
#End Region

#End Region

#End Region

End Class
